/*
 * Fills the shared field list with the third-party issuer's version, name and RFC, in that order,
 * after clearing anything left in the list from an earlier call.
 */
using System.Collections.Generic;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
	public static class DataDocument
	{ 
		#region Métodos estáticos
		public static void PorCuentaDeTerceros(List<FieldBase> fieldList, Data data)
		{
            fieldList.Clear();
            fieldList.Add(data.Version);
            fieldList.Add(data.Nombre);
            fieldList.Add(data.RFC);
		}
		#endregion
	}
}
