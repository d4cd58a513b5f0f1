/*
 * Describes a category with a numeric code, a description, a colour and an active flag.
 * Construction runs the public key token comparison and throws ApplicationException when the
 * tokens differ.
 */
using System;

namespace SIC.Objects
{
    public class Categoria
	{
		#region "Enumeradores"

		/// <summary>
		/// Signed so TODAS can be -1, outside the real colours; Todas uses it for both code and
		/// colour, and NENHUMA (0) is the constructor's default.
		/// </summary>
		public enum eCor : sbyte
		{
			TODAS = -1,
			NENHUMA = 0,
			AZUL = 1,
			VERDE = 2,
			AMARELO = 3,
			VERMELHO = 4,
			LARANJA = 5,
            ROXO = 6
		}

        #endregion
        #region "Declaração de Variáveis"

        private int _Codigo;
		private string _Descricao;
		private eCor _Cor;
		private bool _Status;
		
        #endregion
        #region "Construtores"

        public Categoria()
        {
            _Codigo = 0;
            _Descricao = String.Empty;
            _Cor = eCor.NENHUMA;
            // New categories start inactive; Todas is the one shown case that switches this on.
            _Status = false;

            byte[] bytes1 = System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken();
            byte[] bytes2 = System.Reflection.Assembly.GetEntryAssembly().GetName().GetPublicKeyToken();

            // A difference in length alone is enough to reject, before any byte is compared.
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

        public int Codigo
        {
            get
            {
                int Value = default(int);
                Value = _Codigo;
                return Value;
            }
            set
            {
                _Codigo = value;
            }
        }
		
		public string Descricao
		{
			get
			{
				string Value = default(string);
				Value = _Descricao;
				return Value;
			}
			set
			{
                // Surrounding spaces are removed; null throws because Trim is called on it.
                _Descricao = value.Trim();
			}
		}
		
		public eCor Cor
		{
			get
			{
				eCor Value = default(eCor);
				Value = _Cor;
				return Value;
			}
			set
			{
				_Cor = value;
			}
		}

        public bool Status
        {
            get
            {
                bool Value = default(bool);
                Value = _Status;
                return Value;
            }
            set {
                _Status = value;
            }
        }

		#endregion
		#region "Métodos Sobrescritos"
		
		/// <summary>
		/// Returns the description, so formatting a Categoria as text shows that description.
		/// </summary>
		public override string ToString()
		{
			return Descricao;
		}
		
		#endregion
		
	}
}
