/*
 * Stores how to reach an OLE DB database (provider, file name and password) and moves that data to
 * and from a small XML document. ToXML builds the text by concatenating escaped values, ToXMLFile
 * writes that text over a file, and the static FromXML reads either a file path or an XML string
 * back into a new OleDBDatabase. Every OleDBDatabase constructor, including the one FromXML uses,
 * runs the public key token comparison before the caller's values are assigned.
 */
using System;
using System.Data;
using System.Text;
using System.IO;

namespace SIC.Objects
{
    public abstract class Database
    {
        #region "Enumeradores"

        public enum eInputType : byte 
        {
            XML_FILE = 0,
            XML_STRING = 1
        }

        #endregion
        #region "Construtores: Sustenta a Classe apenas para herança"

        /// <summary>
        /// Protected, so instances come only through derived types such as OleDBDatabase.
        /// </summary>
        protected Database()
        {
        }
        
        #endregion

        public class OleDBDatabase : Database
        {
            #region "Declaração de Variáveis"

            private string _Provider;
			private string _Filename;
			private string _Password;
			
            #endregion
            #region "Construtores"

            public OleDBDatabase()
            {
                _Provider = String.Empty;
                _Filename = String.Empty;
                _Password = String.Empty;

                byte[] bytes1 = System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken();
                byte[] bytes2 = System.Reflection.Assembly.GetEntryAssembly().GetName().GetPublicKeyToken();

                if ((bytes1.Length != bytes2.Length))
                    throw new System.ApplicationException("Acesso negado.");

                for (int i = 0; (i <= (bytes1.Length - 1)); i++)
                {
                    if ((bytes1[i] != bytes2[i]))
                    {
                        throw new System.ApplicationException("Acesso negado.");
                    }
                }
            }

            /// <summary>
            /// Chains to the parameterless constructor first, so the token comparison runs before
            /// the three values are assigned.
            /// </summary>
            public OleDBDatabase(string Provider, string Filename, string Password)
                : this()
            {
                this.Provider = Provider;
                this.Filename = Filename;
                this.Password = Password;
            }

            #endregion
            #region "Gets e Sets"

            public string Provider
			{
				get
				{
					string Value = default(string);
					Value = _Provider;
					return Value;
				}
				set
				{
					_Provider = value;
				}
			}
			
			public string Filename
			{
				get
				{
					string Value = default(string);
					Value = _Filename;
					return Value;
				}
				set
				{
					_Filename = value;
				}
			}
			
			public string Password
			{
				get
				{
					string Value = default(string);
					Value = _Password;
					return Value;
				}
				set
				{
					_Password = value;
				}
			}
			
			#endregion
			#region "Métodos Publicos"
			
			public void ToXMLFile(string Filename)
			{
				// Append is false, so an existing file is overwritten rather than extended.
				StreamWriter SW = new StreamWriter(Filename, false);
				SW.Write(this.ToXML());
				SW.Close();
			}
			
			public object ToXML()
			{
				string XML = String.Empty;
				XML = XML + "<?xml version='1.0'?>";
				XML = XML + "<database>";
				// Escape turns characters such as & and < into entities, so a filename a&b.mdb is
				// written as a&amp;b.mdb and FromXML reads it back as a&b.mdb.
				XML = XML + "<provider>" + System.Security.SecurityElement.Escape(this.Provider) + "</provider>";
				XML = XML + "<filename>" + System.Security.SecurityElement.Escape(this.Filename) + "</filename>";
				XML = XML + "<password>" + System.Security.SecurityElement.Escape(this.Password) + "</password>";
				XML = XML + "</database>";
				return XML;
			}
			
			public static OleDBDatabase FromXML(string XML, eInputType InputType)
			{
				System.Xml.XmlTextReader XTR = null;
				OleDBDatabase XML_Database = new OleDBDatabase();
				
				// Verifica se é uma arquivo e ajusta o XmlTextReader para o formato correto
				if (InputType == eInputType.XML_FILE)
				{
					// With XML_FILE, the XML argument is a path or URL, not XML content.
					XTR = new System.Xml.XmlTextReader(XML);
				}
				else
				{
					// With XML_STRING, the text is encoded as UTF-8 and parsed from memory.
					XTR = new System.Xml.XmlTextReader(new MemoryStream(System.Text.Encoding.UTF8.GetBytes(XML)));
				}
				// With no resolver and DTDs ignored, the reader fetches no outside documents while
				// parsing.
				XTR.XmlResolver = null;
				XTR.DtdProcessing = System.Xml.DtdProcessing.Ignore;
				XTR.Read();
				// ReadElementContentAsString consumes a whole element and moves past it, and the
				// default branch advances one node, so each pass makes progress until EOF. Names
				// are matched at any depth, and a repeated element overwrites the earlier value.
				while ((!XTR.EOF))
				{
					switch (XTR.Name)
					{
						case "provider":
							{
								XML_Database.Provider = XTR.ReadElementContentAsString();
								break;
							}
						case "filename":
							{
								XML_Database.Filename = XTR.ReadElementContentAsString();
								break;
							}
						case "password":
							{
								XML_Database.Password = XTR.ReadElementContentAsString();
								break;
							}
						default:
							{
								XTR.Read();
								break;
							}
					}
				}
				XTR.Close();
				return XML_Database;
			}
			
			#endregion
			
		}
    }
}
