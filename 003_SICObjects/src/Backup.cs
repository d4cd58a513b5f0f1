/*
 * Holds one record of a backup or restore event: when it happened, which kind it was, the file
 * involved and the computer name. The constructor fills in defaults and then refuses to build the
 * object unless this library and the process's entry assembly carry the same public key token. The
 * other members only store their values, and the string setters trim them.
 */
using System;

namespace SIC.Objects
{
    public class Backup
	{
        #region "Enumeradores"

        /// <summary>
        /// Stored as a byte; CRIACAO (0) is the default the constructor sets.
        /// </summary>
        public enum eTipo : byte 
        {
            CRIACAO = 0,
            RESTAURACAO = 1
        }

        #endregion
        #region "Declaração de Variáveis"

        private DateTime _Data;
        private eTipo _Tipo;
        private string _Arquivo;
        private string _Computador;
        
        #endregion
        #region "Interfaces"

        /// <summary>
        /// Read-only text for Tipo: CRIACAO gives "Criação", and any other value, including a byte
        /// outside the two named members cast to eTipo, gives "Restauração".
        /// </summary>
        public string S_Tipo
        {
            get
            {

                if (this.Tipo == eTipo.CRIACAO)
                {
                    return "Criação";
                }
                else 
                {
                    return "Restauração";
                }
            }
        }
        
        #endregion
        #region "Construtores"

        public Backup()
        {
            _Data = DateTime.MinValue;
            _Tipo = eTipo.CRIACAO;
            _Arquivo = String.Empty;
            _Computador = String.Empty;

            // bytes1 is the token of the assembly running this code and bytes2 that of the entry
            // assembly; tokens of equal length with equal bytes pass, so if both are empty the
            // loop below runs zero times.
            byte[] bytes1 = System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken();
            byte[] bytes2 = System.Reflection.Assembly.GetEntryAssembly().GetName().GetPublicKeyToken();

            // Length is checked first so the byte loop never indexes past the end of the shorter
            // array.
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

        public DateTime Data
        {
            get
            {
                DateTime Value = default(DateTime);
                Value = _Data;
                return Value;
            }
            set
            {
                // Rebuilds the value from its parts, which drops sub-second precision and leaves
                // Kind unspecified; 10:15:30.750 is stored as 10:15:30.
                _Data = new DateTime(value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second);
            }
        }

        public eTipo Tipo
		{
			get
			{
				eTipo Value = default(eTipo);
				Value = _Tipo;
				return Value;
			}
			set
			{
				_Tipo = value;
			}
		}
		
		public string Arquivo
		{
			get
			{
				string Value = default(string);
				Value = _Arquivo;
				return Value;
			}
			set
			{
                // Trim runs on the incoming value, so assigning null throws instead of storing
                // null.
                _Arquivo = value.Trim();
			}
		}
		
		public string Computador
		{
			get
			{
				string Value = default(string);
				Value = _Computador;
				return Value;
			}
			set
			{
                _Computador = value.Trim();
			}
		}
		
		#endregion
		
	}
}
