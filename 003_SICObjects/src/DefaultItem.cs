/*
 * Pairs a description with a long code; both constructors that take parameters chain to the
 * parameterless one, which runs the public key token comparison before any value is assigned.
 */
using System;

namespace SIC.Objects
{
    public class DefaultItem
	{
        #region "Declaração de Variáveis"

        private string _Descricao;
		private long _Codigo;
        
        #endregion
        #region "Construtores"

        public DefaultItem(string Descricao, long Codigo)
            : this()
        {
            this.Descricao = Descricao;
            this.Codigo = Codigo;
        }

        /// <summary>
        /// Leaves Descricao null, so ToString on such an item returns null.
        /// </summary>
        public DefaultItem(long Codigo)
            : this()
        {
            this.Codigo = Codigo;
        }
        public DefaultItem()
        {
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
				// Stored without trimming and may be null.
				_Descricao = value;
			}
		}
		
		public long Codigo
		{
			get
			{
				long Value = default(long);
				Value = _Codigo;
				return Value;
			}
			set
			{
				_Codigo = value;
			}
		}
		
		#endregion
		#region "Métodos Sobrescritos"
		
		public override string ToString()
		{
			return Descricao;
		}
		
		#endregion
		
	}
}
