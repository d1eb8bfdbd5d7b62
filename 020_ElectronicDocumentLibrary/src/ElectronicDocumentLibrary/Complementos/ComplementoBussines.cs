/*
 * Dispatches the complementos of an electronic document to one handler per ComplementoType, to
 * write them to XML, read them back, check their versions and build a fingerprint string. Every
 * path first calls CreateComplemento, which creates the handler for a type on first use and keeps
 * it in a field, and only then switches on the type to call that handler. The handlers are
 * therefore shared state, reused by later calls on the same instance. Save and SaveValidateVersion
 * walk a ComplementoList, while Load and LoadValidateVersion walk the child nodes of an XML
 * element and map each element name back to a type. Failures come back as false plus the errorText
 * left by the failing handler, and an enum value without a case throws
 * ArgumentOutOfRangeException.
 */
using System;
using System.Text;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.Divisas;
using ElectronicDocumentLibrary.Complementos.Donatarias;
using ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario;
using ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible;
using ElectronicDocumentLibrary.Complementos.ImpuestosLocales;
using ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD;
using ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle;
using ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital;
using ElectronicDocumentLibrary.Document;
using ElectronicDocumentLibrary.Utils;
using Shared;

namespace ElectronicDocumentLibrary.Complementos
{
   /// <summary>
   /// Clase de negocio de Complementos
   /// </summary>
   public class ComplementoBussines
   {
      /// <summary>
      /// Per-type handlers, null until CreateComplemento first meets that type; after that the same
      /// instance serves every later Save, Load, version check and fingerprint call on this object.
      /// </summary>
      private Divisas.Divisas divisas;
      private Donatarias.Donatarias donatarias;
      private EstadoDeCuentaBancario.EstadoDeCuentaBancario estadoDeCuentaBancario;
      private EstadoDeCuentaDeCombustible.EstadoDeCuentaDeCombustible estadoDeCuentaDeCombustible;
      private ImpuestosLocales.ImpuestosLocales impuestosLocales;
      private PrestadoresDeServiciosDeCFD.PrestadoresDeServiciosDeCFD prestadoresDeServiciosDeCFD;
      private SectorDeVentasAlDetalle.SectorDeVentasAlDetalle sectorDeVentasAlDetalle;
      private TimbreFiscalDigital.TimbreFiscalDigital timbreFiscalDigital;

      /// <summary>
      /// Writes every entry of complementoList as a child of one wrapper element named
      /// complementoList.TagName in namespace uri, then appends that wrapper to root.
      /// headerNameSpace is passed through to each handler except TimbreFiscalDigital. Returns true
      /// with nothing written when the list is empty or root has no owner document. Returns false
      /// as soon as a handler fails, with errorText as that handler left it.
      /// </summary>
      internal bool Save(XmlNode root,
                         bool headerNameSpace,
                         ComplementoList complementoList,
                         string uri,
                         ref string errorText)
         {
         errorText = string.Empty;

         if (complementoList.Count == 0)
            return true;

         // CreateElement needs the owner document, so a root without one ends the call as success
         // with nothing written.
         if(root.OwnerDocument == null)
            return true;

         // The wrapper is built detached and is only attached in the finally block, so it stays
         // out of the tree while its children are added.
         XmlNode complemento = root.OwnerDocument.CreateElement(complementoList.TagName,
                                                                uri);

         try
            {
            // Entries are written in list order, so the children of the wrapper appear in the same
            // order as the list.
            for (int i = 0; i < complementoList.Count; i++)
               {
               ObjectBase dataObject = complementoList.Data(i);

               // Must run before the switch, because it creates the handler field that the
               // matching case dereferences; on first use that field would otherwise still be
               // null.
               CreateComplemento(complementoList.Type(i));

               switch (complementoList.Type(i))
                  {
                  case ComplementoType.Divisas:

                     // The as cast yields null when the entry's data object is not the class its
                     // ComplementoType names, and the handler then receives null.
                     if (!divisas.Save(complemento, dataObject as Divisas.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.Donatarias:

                     if (!donatarias.Save(complemento, dataObject as Donatarias.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.EstadoDeCuentaBancario:

                     if (!estadoDeCuentaBancario.Save(complemento, dataObject as EstadoDeCuentaBancario.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.EstadoDeCuentaCombustible:

                     if (!estadoDeCuentaDeCombustible.Save(complemento, dataObject as EstadoDeCuentaDeCombustible.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.ImpuestosLocales:

                     if (!impuestosLocales.Save(complemento, dataObject as ImpuestosLocales.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.PrestadoresDeServiciosDeCFD:

                     if (!prestadoresDeServiciosDeCFD.Save(complemento, dataObject as PrestadoresDeServiciosDeCFD.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.SectorDeVentasAlDetalle:

                     if (!sectorDeVentasAlDetalle.Save(complemento, dataObject as SectorDeVentasAlDetalle.Data, headerNameSpace, ref errorText))
                        return false;

                     break;

                  case ComplementoType.TimbreFiscalDigital:

                     // This handler always receives false for headerNameSpace, whatever the caller
                     // passed.
                     if (!timbreFiscalDigital.Save(complemento, dataObject as TimbreFiscalDigital.Data, false, ref errorText))
                        return false;

                     break;

                  default:
                     // A ComplementoType value without a case here throws, and the finally block
                     // below still runs.
                     throw new ArgumentOutOfRangeException();
                  }
               }

            return true;
            }
         finally
            {
            // Runs on success, on an early return false and on an exception alike. Whatever the
            // earlier handlers appended to the wrapper is attached to root, and an empty wrapper
            // is never attached. For example, with three entries where the second fails, output
            // from the first handler still ends up under root.
            if (complemento.HasChildNodes)
               root.AppendChild(complemento);
            }
         }

      /// <summary>
      /// Reads each child of parent as one complemento. The element name picks the ComplementoType,
      /// a new entry of that type is added to complementoList, and the matching handler fills that
      /// entry's data object from the node. Returns true when parent has no children.
      /// </summary>
      internal bool Load(XmlNode parent,
                         ComplementoList complementoList,
                         ref string errorText)
         {
         errorText = string.Empty;

         bool loadSucceeded = false;

         for (int i = 0; i < parent.ChildNodes.Count; i++)
            {
            XmlNode node = parent.ChildNodes[i];

            ComplementoType complementoType;

            // An element name that matches no known complemento ends the load with false and the
            // message set by CreateComplemento, before anything is added for that node.
            if (!CreateComplemento(node.Name,
                                   out complementoType,
                                   ref errorText))
               return false;

            // Add returns the index of the new entry, which is used at once to fetch its freshly
            // created data object for the handler to fill.
            ObjectBase dataObject = complementoList.Data(complementoList.Add(complementoType));

            switch (complementoType)
               {
               case ComplementoType.Divisas:
                  loadSucceeded = divisas.Load(node, dataObject as Divisas.Data, ref errorText);
                  break;

               case ComplementoType.Donatarias:
                  loadSucceeded = donatarias.Load(node, dataObject as Donatarias.Data, ref errorText);
                  break;

               case ComplementoType.EstadoDeCuentaBancario:
                  loadSucceeded = estadoDeCuentaBancario.Load(node, dataObject as EstadoDeCuentaBancario.Data, ref errorText);
                  break;

               case ComplementoType.EstadoDeCuentaCombustible:
                  loadSucceeded = estadoDeCuentaDeCombustible.Load(node, dataObject as EstadoDeCuentaDeCombustible.Data, ref errorText);
                  break;

               case ComplementoType.ImpuestosLocales:
                  loadSucceeded = impuestosLocales.Load(node, dataObject as ImpuestosLocales.Data, ref errorText);
                  break;

               case ComplementoType.PrestadoresDeServiciosDeCFD:
                  loadSucceeded = prestadoresDeServiciosDeCFD.Load(node, dataObject as PrestadoresDeServiciosDeCFD.Data, ref errorText);
                  break;

               case ComplementoType.TimbreFiscalDigital:
                  loadSucceeded = timbreFiscalDigital.Load(node, dataObject as TimbreFiscalDigital.Data, ref errorText);
                  break;

               case ComplementoType.SectorDeVentasAlDetalle:
                  loadSucceeded = sectorDeVentasAlDetalle.Load(node, dataObject as SectorDeVentasAlDetalle.Data, ref errorText);
                  break;
               default:
                  throw new ArgumentOutOfRangeException();
               }

            // A failing handler discards the whole list, including entries loaded from earlier
            // siblings, so this path never hands back a partly loaded set.
            if (!loadSucceeded)
               {
               complementoList.Clear();
               return false;
               }
            }

         return true;
         }

      /// <summary>
      /// Rebuilds versionInformation.Complementos from the children of a complemento element,
      /// recording one version-and-type entry per child. A null element clears the list and counts
      /// as success. Each handler's ValidateVersion reads its node and writes that node's version
      /// into currentVersion.
      /// </summary>
      internal bool LoadValidateVersion(XmlNode complemento,
                                        VersionInformation versionInformation,
                                        ref string errorText)
         {
         errorText = string.Empty;

         // Cleared first, so the list reflects only this element and stays empty when complemento
         // is null.
         versionInformation.Complementos.Clear();

         if (complemento == null)
            {
            return true;
            }

         // Shared across iterations through ref; each checked handler overwrites it for its own
         // node before it is recorded.
         int currentVersion = 0;

         for (int i = 0; i < complemento.ChildNodes.Count; i++)
            {
            XmlNode node = complemento.ChildNodes[i];

            ComplementoType complementoType;

            if (!CreateComplemento(node.Name,
                                   out complementoType,
                                   ref errorText))
               return false;

            switch (complementoType)
               {
               case ComplementoType.Divisas:

                  if (!divisas.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

               case ComplementoType.Donatarias:

                  if (!donatarias.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

               case ComplementoType.EstadoDeCuentaBancario:

                  if (!estadoDeCuentaBancario.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

              case ComplementoType.EstadoDeCuentaCombustible:

                  if (!estadoDeCuentaDeCombustible.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

               case ComplementoType.ImpuestosLocales:

                  if (!impuestosLocales.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

                case ComplementoType.PrestadoresDeServiciosDeCFD:

                  if (!prestadoresDeServiciosDeCFD.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

               case ComplementoType.TimbreFiscalDigital:

                  if (!timbreFiscalDigital.ValidateVersion(complementoType,
                                               node,
                                               ref currentVersion,
                                               ref errorText))
                     return false;

                  break;

               // This type gets no version check, so currentVersion keeps the value left by the
               // previous child, or 0 if this is the first child, and that value is what gets
               // recorded for it.
               case ComplementoType.SectorDeVentasAlDetalle:
                  break;

               default:
                  throw new ArgumentOutOfRangeException();
               }

            // Reached only after a successful check, so versionInformation holds one entry per
            // child processed so far, in document order.
            versionInformation.Complementos.Add(ComplementoInformation.NewEntity(currentVersion,
                                                                                 complementoType));
            }

         return true;
         }

      /// <summary>
      /// Does the same job as LoadValidateVersion but starts from in-memory data. Each entry's
      /// Version.Value is checked by its handler and, if accepted, converted with
      /// Utils.Internal.GetVersion and recorded with its type. Returns false on the first rejected
      /// version and leaves in place the entries recorded before it.
      /// </summary>
      internal bool SaveValidateVersion(ComplementoList complementoList,
                                        VersionInformation versionInformation,
                                        ref string errorText)
         {
         errorText = string.Empty;

         versionInformation.Complementos.Clear();

         if (complementoList.Count == 0)
            return true;

         for (int i = 0; i < complementoList.Count; i++)
            {
            ObjectBase dataObject = complementoList.Data(i);

            CreateComplemento(complementoList.Type(i));

            switch (complementoList.Type(i))
               {
               // SectorDeVentasAlDetalle is neither checked nor recorded, so versionInformation
               // can end up with fewer entries than complementoList.
               case ComplementoType.SectorDeVentasAlDetalle:
                  break;

               case ComplementoType.Divisas:

                  // The handler validates the raw Version.Value, and the same value is converted
                  // to the recorded form only after it passes.
                  if (divisas.ValidateVersion(complementoList.Type(i),
                                               (dataObject as Divisas.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as Divisas.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;

               case ComplementoType.Donatarias:

                  if (donatarias.ValidateVersion(complementoList.Type(i),
                                               (dataObject as Donatarias.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as Donatarias.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;

               case ComplementoType.EstadoDeCuentaBancario:

                  if (estadoDeCuentaBancario.ValidateVersion(complementoList.Type(i),
                                               (dataObject as EstadoDeCuentaBancario.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as EstadoDeCuentaBancario.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;

               case ComplementoType.EstadoDeCuentaCombustible:

                  if (estadoDeCuentaDeCombustible.ValidateVersion(complementoList.Type(i),
                                               (dataObject as EstadoDeCuentaDeCombustible.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as EstadoDeCuentaDeCombustible.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;

               case ComplementoType.ImpuestosLocales:

                  if (impuestosLocales.ValidateVersion(complementoList.Type(i),
                                               (dataObject as ImpuestosLocales.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as ImpuestosLocales.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;

               case ComplementoType.PrestadoresDeServiciosDeCFD:

                  if (prestadoresDeServiciosDeCFD.ValidateVersion(complementoList.Type(i),
                                               (dataObject as PrestadoresDeServiciosDeCFD.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as PrestadoresDeServiciosDeCFD.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;

               case ComplementoType.TimbreFiscalDigital:

                  if (timbreFiscalDigital.ValidateVersion(complementoList.Type(i),
                                               (dataObject as TimbreFiscalDigital.Data).Version.Value,
                                               ref errorText))
                     {
                     versionInformation.Complementos.Add(ComplementoInformation.NewEntity(Utils.Internal.GetVersion((dataObject as TimbreFiscalDigital.Data).Version.Value),
                                                                                              complementoList.Type(i)));
                     }
                  else
                     {
                     return false;
                     }

                  break;
               default:
                  throw new ArgumentOutOfRangeException();
               }
            }

         return true;
         }

      /// <summary>
      /// Concatenates the fingerprint text of each complemento in list order, with no separator
      /// added between them. SectorDeVentasAlDetalle contributes nothing, and TimbreFiscalDigital
      /// contributes only when useTimbreFiscalDigital is true. An empty list returns an empty
      /// string without creating any handler.
      /// </summary>
      internal string FingerPrint(ComplementoList complementoList,
                                  bool useTimbreFiscalDigital)
         {
         if (complementoList.Count == 0)
            return string.Empty;

         StringBuilder _sb = new StringBuilder();

         for (int i = 0; i < complementoList.Count; i++)
            {
            CreateComplemento(complementoList.Type(i));

            ObjectBase dataObject = complementoList.Data(i);

            switch (complementoList.Type(i))
               {
               case ComplementoType.SectorDeVentasAlDetalle:
                  break;

               case ComplementoType.Divisas:
                  _sb.Append(divisas.FingerPrint(dataObject as Divisas.Data));
                  break;

               case ComplementoType.Donatarias:
                  _sb.Append(donatarias.FingerPrint(dataObject as Donatarias.Data));
                  break;

               case ComplementoType.EstadoDeCuentaBancario:
                  _sb.Append(estadoDeCuentaBancario.FingerPrint(dataObject as EstadoDeCuentaBancario.Data));
                  break;

               case ComplementoType.EstadoDeCuentaCombustible:
                  _sb.Append(estadoDeCuentaDeCombustible.FingerPrint(dataObject as EstadoDeCuentaDeCombustible.Data));
                  break;

               case ComplementoType.ImpuestosLocales:
                  _sb.Append(impuestosLocales.FingerPrint(dataObject as ImpuestosLocales.Data));
                  break;

               case ComplementoType.PrestadoresDeServiciosDeCFD:
                  _sb.Append(prestadoresDeServiciosDeCFD.FingerPrint(dataObject as PrestadoresDeServiciosDeCFD.Data));
                  break;

               case ComplementoType.TimbreFiscalDigital:
                  // Lets callers build the fingerprint with or without the timbre. For example, a
                  // list of Divisas then TimbreFiscalDigital yields only the Divisas text when the
                  // flag is false.
                  if (useTimbreFiscalDigital)
                     _sb.Append(timbreFiscalDigital.FingerPrint(dataObject as TimbreFiscalDigital.Data));
                  break;
               default:
                  throw new ArgumentOutOfRangeException();
               }
            }

         return _sb.ToString();
         }

      /// <summary>
      /// Maps an XML element name to a ComplementoType and makes sure the handler for that type
      /// exists. Returns false, with a message naming the element, when the name is not found.
      /// </summary>
      private bool CreateComplemento(string complementoName,
                                     out ComplementoType complementoType,
                                     ref string errorText)
         {
         // The out parameter has to be set on every path. On the failing path it is left as
         // Divisas, and callers stop on the false result.
         complementoType = ComplementoType.Divisas;

         errorText = string.Empty;

         // CaseOfString searches Constants.ComplementoURI for the name; -1 means no match, and any
         // other result is the position of the name in that list.
         int index = StringManage.CaseOfString(complementoName,
                                               ElectronicDocumentLibrary.Base.Constants.ComplementoURI,
                                               true);

         if (index == -1)
            {
            errorText = "El tipo de complemento no es válido: " + complementoName;
            return false;
            }

         // The position is cast straight to the enum, so the order of ComplementoURI has to match
         // the order of ComplementoType's members.
         complementoType = (ComplementoType)index;

         CreateComplemento(complementoType);

         return true;
         }

      /// <summary>
      /// Creates the handler for one type on first request and keeps it in its field; later calls
      /// for the same type do nothing. Every dispatch switch in this class relies on this having
      /// run for the type first.
      /// </summary>
      private void CreateComplemento(ComplementoType complementoType)
         {
         switch (complementoType)
            {
            case ComplementoType.Divisas:

               if (divisas == null)
                  {
                  divisas = Divisas.Divisas.NewEntity();
                  }
               break;

            case ComplementoType.Donatarias:

               if (donatarias == null)
                  {
                  donatarias = Donatarias.Donatarias.NewEntity();
                  }
               break;

            case ComplementoType.EstadoDeCuentaBancario:

               if (estadoDeCuentaBancario == null)
                  {
                  estadoDeCuentaBancario = EstadoDeCuentaBancario.EstadoDeCuentaBancario.NewEntity();
                  }
               break;

            case ComplementoType.EstadoDeCuentaCombustible:

               if (estadoDeCuentaDeCombustible == null)
                  {
                  estadoDeCuentaDeCombustible = EstadoDeCuentaDeCombustible.EstadoDeCuentaDeCombustible.NewEntity();
                  }
               break;

            case ComplementoType.ImpuestosLocales:

               if (impuestosLocales == null)
                  {
                  impuestosLocales = ImpuestosLocales.ImpuestosLocales.NewEntity();
                  }
               break;

            case ComplementoType.PrestadoresDeServiciosDeCFD:

               if (prestadoresDeServiciosDeCFD == null)
                  {
                  prestadoresDeServiciosDeCFD = PrestadoresDeServiciosDeCFD.PrestadoresDeServiciosDeCFD.NewEntity();
                  }
               break;

            case ComplementoType.SectorDeVentasAlDetalle:

               if (sectorDeVentasAlDetalle == null)
                  {
                  sectorDeVentasAlDetalle = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.SectorDeVentasAlDetalle.NewEntity();
                  }
               break;

            case ComplementoType.TimbreFiscalDigital:

               if (timbreFiscalDigital == null)
                  {
                  timbreFiscalDigital = ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital.TimbreFiscalDigital.NewEntity();
                  }
               break;
            default:
               // Values outside the eight handled types throw, naming the complementoType
               // parameter.
               throw new ArgumentOutOfRangeException("complementoType");
            }
         }

      /// <summary>
      /// Instances come only from NewEntity, and the constructor leaves every handler field null so
      /// each is created lazily.
      /// </summary>
      private ComplementoBussines()
         { }

      public static ComplementoBussines NewEntity()
         {
         return new ComplementoBussines();
         }
      }
   }
