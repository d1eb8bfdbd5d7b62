' Stand-in for GodexPrinter, the Godex label-printer class of the printer maker's SDK (not served by any registry).
' The product forms of 011 only declare a field of this type and never call it, so the stand-in has no members.
' Compiled into 011_clsInventario through a linked Compile item.
Public Class GodexPrinter
End Class
