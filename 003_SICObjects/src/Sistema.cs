/*
 * Describes an application: a code, a name, a three-part version kept as strings, a developer and
 * a registration text. The constructor fills in defaults, with each version part set to "0", and
 * then compares the public key tokens of this library and the entry assembly, throwing
 * ApplicationException when they differ. Every string setter trims its value, so assigning null
 * throws.
 */
using System;

namespace SIC.Objects
{
    public class Sistema
	{
		#region "Objetos do sistema"
		#region "Variáveis Locais"
		
		private byte _Codigo;
		private string _Nome;
		/// <summary>
		/// The version parts are strings, so nothing checks that they are numeric; " 2 " becomes
		/// "2", and "beta" is kept as it is.
		/// </summary>
		private string _Version_Major;
		private string _Version_Minor;
		private string _Version_Revision;
		private string _Developer;
		private string _Registro;

        #endregion
        #region "Construtores"

        public Sistema()
        {
            _Codigo = 0;
            _Nome = "";
            _Version_Major = "0";
            _Version_Minor = "0";
            _Version_Revision = "0";
            _Developer = "";
            _Registro = "";

            // The comparison runs after the defaults are set; a token that differs in length or in
            // any byte aborts construction with ApplicationException.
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
        #endregion
        #region "Gets e Sets"

        public byte Codigo
		{
			get
			{
				byte Value = default(byte);
				Value = _Codigo;
				return Value;
			}
			set
			{
				_Codigo = value;
			}
		}
		
		public string Nome
		{
			get
			{
				string Value = default(string);
				Value = _Nome;
				return Value;
			}
			set
			{
                _Nome = value.Trim();
			}
		}
		
		public string Version_Major
		{
			get
			{
				string Value = default(string);
				Value = _Version_Major;
				return Value;
			}
			set
			{
                _Version_Major = value.Trim();
			}
		}
		
		public string Version_Minor
		{
			get
			{
				string Value = default(string);
				Value = _Version_Minor;
				return Value;
			}
			set
			{
                _Version_Minor = value.Trim();
			}
		}
		
		public string Version_Revision
		{
			get
			{
				string Value = default(string);
				Value = _Version_Revision;
				return Value;
			}
			set
			{
                _Version_Revision = value.Trim();
			}
		}
		
		public string Developer
		{
			get
			{
				string Value = default(string);
				Value = _Developer;
				return Value;
			}
			set
			{
                _Developer = value.Trim();
			}
		}
		
		public string Registro
		{
			get
			{
				string Value = default(string);
				Value = _Registro;
				return Value;
			}
			set
			{
                // Trimmed like every other string here: " X1 " is stored as "X1".
                _Registro = value.Trim();
			}
		}
		
		#endregion
        #region "Métodos Sobrescritos"
		
		/// <summary>
		/// Returns Nome, so a Sistema formatted as text shows the application name.
		/// </summary>
		public override string ToString()
		{
			return Nome;
		}
		
		#endregion
		#endregion
		
	}
}
