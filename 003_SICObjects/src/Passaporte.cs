/*
 * Holds a password record with a reminder, an e-mail, a code, a date and an edit flag. The
 * constructor sets empty defaults and then throws ApplicationException unless this library and the
 * entry assembly have matching public key tokens. The properties store values directly, and only
 * Lembrete and Email are trimmed.
 */
using System;

namespace SIC.Objects
{
    public class Passaporte
	{
		#region "Declaração de Variáveis"
		
		/// <summary>
		/// A byte, so Codigo ranges from 0 to 255.
		/// </summary>
		private byte _Codigo;
		private string _Passaporte;
		private string _Lembrete;
		private string _Email;
		private string _Code;
		private DateTime _Data;
		private bool _Editar;

        #endregion
        #region "Construtores"

        public Passaporte()
        {
            _Codigo = 0;
            _Passaporte = String.Empty;
            _Lembrete = String.Empty;
            _Email = String.Empty;
            _Code = String.Empty;
            _Data = DateTime.MinValue;
            _Editar = false;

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
        #region "Métodos - Gets e Sets"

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
		
		/// <summary>
		/// Senha reads and writes the _Passaporte field; it is stored exactly as given, spaces
		/// included, and null is accepted.
		/// </summary>
		public string Senha
		{
			get
			{
				string Value = default(string);
				Value = _Passaporte;
				return Value;
			}
			set
			{
				_Passaporte = value;
			}
		}
		
		public string Lembrete
		{
			get
			{
				string Value = default(string);
				Value = _Lembrete;
				return Value;
			}
			set
			{
                // Trimmed, so null throws here, unlike Senha and Code.
                _Lembrete = value.Trim();
			}
		}
		
		public string Email
		{
			get
			{
				string Value = default(string);
				Value = _Email;
				return Value;
			}
			set
			{
                _Email = value.Trim();
			}
		}
		
		public string Code
		{
			get
			{
				string Value = default(string);
				Value = _Code;
				return Value;
			}
			set
			{
				_Code = value;
			}
		}
		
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
				// Kept as given; DateTime.MinValue marks no date after construction.
				_Data = value;
			}
		}
		
		public bool Editar
		{
			get
			{
				// Returns the field directly; false after construction.
				return _Editar;
			}
			set
			{
				_Editar = value;
			}
		}
		
		#endregion
	}
}
