/*
 * Carries an XML file's name, its raw bytes and a Guid key; LectorContabilidad fills the key by
 * parsing the MD5 hash text of those bytes as a Guid.
 */
using System;

namespace QuasaRo.Utilerias.Lector.Contabilidad
{
	public class OperacionFile
	{
		private string fileName;

		private byte[] fileBinary;

		private Guid hasFile;

		public string FileName
		{
			get
			{
				return fileName;
			}
			set
			{
				fileName = value;
			}
		}

		public byte[] FileBinary
		{
			get
			{
				return fileBinary;
			}
			set
			{
				fileBinary = value;
			}
		}

		public Guid HasFile
		{
			get
			{
				return hasFile;
			}
			set
			{
				hasFile = value;
			}
		}
	}
}
