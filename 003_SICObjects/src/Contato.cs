/*
 * Models a contact record: identity and document fields, address, web data, notes, a list of phone
 * entries, a photo as raw bytes and access statistics. Nested Telefone holds one phone line with
 * its person, and Photo bundles an Image with a rate and an X/Y pair. The outer constructor seeds
 * every field with empty, zero or null values and then compares public key tokens between this
 * library and the entry assembly, throwing ApplicationException on any mismatch. Telefone and
 * Photo construct without that check. Apart from trimming strings, the setters store values
 * exactly as given.
 */
using System;
using System.Collections.Generic;

namespace SIC.Objects
{
    public class Contato
	{
        #region "Classes para uso interno de: SIC.Contatos"

        /// <summary>
        /// One phone entry of a contact; Item is a byte, so positions range from 0 to 255.
        /// </summary>
        public class Telefone
		{
            #region "Declaração de Variáveis"

            private byte _Item;
			private string _Nome;
			private string _Telefone;
			private string _Email;
			private string _Cargo;
			
            #endregion
            #region "Construtores"

            public Telefone()
            {
                _Item = 0;
                _Nome = String.Empty;
                _Telefone = String.Empty;
                _Email = String.Empty;
                _Cargo = String.Empty;
            }

            #endregion
            #region "Gets e Sets"

            public byte Item
			{
				get
				{
					byte Value = default(byte);
					Value = _Item;
					return Value;
				}
				set
				{
					_Item = value;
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
                    // Nome, Numero and Email trim their input, so null throws; Cargo below stores
                    // its value untrimmed and accepts null.
                    _Nome = value.Trim();
				}
			}
			
			public string Numero
			{
				get
				{
					string Value = default(string);
					Value = _Telefone;
					return Value;
				}
				set
				{
                    // Numero reads and writes the _Telefone field.
                    _Telefone = value.Trim();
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
			
			public string Cargo
			{
				get
				{
					string Value = default(string);
					Value = _Cargo;
					return Value;
				}
				set
				{
					_Cargo = value;
				}
			}
			
			#endregion
			#region "Sobrescritos"
			
			/// <summary>
			/// Returns Nome, so formatting a Telefone as text shows the person's name.
			/// </summary>
			public override string ToString()
			{
				return Nome;
			}
			
			#endregion
			
		}

        #endregion
        #region "Classes"

        /// <summary>
        /// Groups an Image with a float Taxa and an X/Y pair; nothing in this class relates the
        /// numbers to the image.
        /// </summary>
        public class Photo
        {
            #region "Declaração de Variáveis"

            private System.Drawing.Image _Imagem;
            private float _Taxa;
            private float _X;
            private float _Y;
            
            #endregion
            #region "Construtores"

            /// <summary>
            /// _Imagem is not assigned here, so Imagem stays null until set.
            /// </summary>
            public Photo()
            {
                _Taxa = 0;
                _X = 0;
                _Y = 0;
            }

            #endregion
            #region "Propriedades"

            public System.Drawing.Image Imagem
            {
                get
                {
                    System.Drawing.Image Value = default(System.Drawing.Image);
                    Value = _Imagem;
                    return Value;
                }
                set
                {
                    _Imagem = value;
                }
            }

            public float Taxa
            {
                get
                {
                    float Value = default(float);
                    Value = _Taxa;
                    return Value;
                }
                set
                {
                    _Taxa = value;
                }
            }

            public float X
            {
                get
                {
                    float Value = default(float);
                    Value = _X;
                    return Value;
                }
                set
                {
                    _X = value;
                }
            }

            public float Y
            {
                get
                {
                    float Value = default(float);
                    Value = _Y;
                    return Value;
                }
                set
                {
                    _Y = value;
                }
            }
            
            #endregion
            
        }
        
        #endregion
        #region "Enumeradores"
        
        /// <summary>
        /// Byte-backed; FISICA (0) is the constructor's default.
        /// </summary>
        public enum eTipo : byte 
        {
            FISICA = 0,
            JURIDICA = 1
        }

        #endregion
        #region "Declaração de Variáveis"

        private uint _Codigo;
        private string _Nome;
        private eTipo _Tipo;
        private string _CNPJCPF;
        private string _IERG;
        /// <summary>
        /// Holds only a numeric category code; _T_Categoria below holds a Categoria object, and
        /// nothing in this class keeps the two consistent.
        /// </summary>
        private uint _Categoria;
        private DateTime _DataNascimento;
        private string _Endereco;
        private string _Numero;
        private string _Cidade;
        private string _Bairro;
        private string _UF;
        private string _CEP;
        private string _Email;
        private string _Site;
        private string _Observacoes;
        private List<Telefone> _Telefones;
        /// <summary>
        /// Raw image bytes; null means no photo.
        /// </summary>
        private byte[] _Foto;
        private DateTime _UltimoAcesso;
        private long _Acessos;
        private bool _Favorito;
        private Categoria _T_Categoria;
        /// <summary>
        /// Not set by the constructor, so T_Thumbnail is null until assigned.
        /// </summary>
        private System.Drawing.Image _T_Thumbnail;

        #endregion
        #region "Construtores"
        
        public Contato()
        {
            _Codigo = 0;
            _Nome = String.Empty;
            _Tipo = eTipo.FISICA;
            _CNPJCPF = String.Empty;
            _IERG = String.Empty;
            _Categoria = 0;
            // DateTime.MinValue serves as the placeholder for no date.
            _DataNascimento = DateTime.MinValue;
            _Endereco = String.Empty;
            _Numero = String.Empty;
            _Cidade = String.Empty;
            _Bairro = String.Empty;
            _UF = String.Empty;
            _CEP = String.Empty;
            _Email = String.Empty;
            _Site = String.Empty;
            _Observacoes = String.Empty;
            // A fresh list for each instance, so contacts share phone entries only if the setter
            // gives two of them the same list.
            _Telefones = new List<Telefone>();
            _Foto = null;
            _UltimoAcesso = DateTime.MinValue;
            _Acessos = 0;
            _Favorito = false;

            // Runs after every field is seeded; if the tokens of this library and the entry
            // assembly differ in length or in any byte, ApplicationException is thrown and the new
            // object is never returned.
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

        public uint Codigo
		{
			get
			{
				uint Value = default(uint);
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
                // Trimmed on assignment: " Ana " is stored as "Ana", and null throws.
                _Nome = value.Trim();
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
		
		public string CNPJCPF
		{
			get
			{
				string Value = default(string);
				Value = _CNPJCPF;
				return Value;
			}
			set
			{
                _CNPJCPF = value.Trim();
			}
		}
		
		public string IERG
		{
			get
			{
				string Value = default(string);
				Value = _IERG;
				return Value;
			}
			set
			{
                _IERG = value.Trim();
			}
		}
		
		public uint Categoria
		{
			get
			{
				uint Value = default(uint);
				Value = _Categoria;
				return Value;
			}
			set
			{
				// Stores the code only; T_Categoria is left unchanged.
				_Categoria = value;
			}
		}
		
		public DateTime DataNascimento
		{
			get
			{
				DateTime Value = default(DateTime);
				Value = _DataNascimento;
				return Value;
			}
			set
			{
				// Stored as given, unlike Backup.Data, which drops sub-second precision.
				_DataNascimento = value;
			}
		}
		
		public string Endereco
		{
			get
			{
				string Value = default(string);
				Value = _Endereco;
				return Value;
			}
			set
			{
                _Endereco = value.Trim();
			}
		}
		
		public string Numero
		{
			get
			{
				string Value = default(string);
				Value = _Numero;
				return Value;
			}
			set
			{
                _Numero = value.Trim();
			}
		}
		
		public string Cidade
		{
			get
			{
				string Value = default(string);
				Value = _Cidade;
				return Value;
			}
			set
			{
                _Cidade = value.Trim();
			}
		}
		
		public string Bairro
		{
			get
			{
				string Value = default(string);
				Value = _Bairro;
				return Value;
			}
			set
			{
                _Bairro = value.Trim();
			}
		}
		
		public string UF
		{
			get
			{
				string Value = default(string);
				Value = _UF;
				return Value;
			}
			set
			{
                _UF = value.Trim();
			}
		}
		
		public string CEP
		{
			get
			{
				string Value = default(string);
				Value = _CEP;
				return Value;
			}
			set
			{
                _CEP = value.Trim();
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
		
		public string Site
		{
			get
			{
				string Value = default(string);
				Value = _Site;
				return Value;
			}
			set
			{
                _Site = value.Trim();
			}
		}
		
		public string Observacoes
		{
			get
			{
				string Value = default(string);
				Value = _Observacoes;
				return Value;
			}
			set
			{
                _Observacoes = value.Trim();
			}
		}
		
		public List<Telefone> Telefones
		{
			get
			{
				List<Telefone> Value = default(List<Telefone>);
				Value = _Telefones;
				return Value;
			}
			set
			{
				// Replaces the list reference; assigning null leaves Telefones null.
				_Telefones = value;
			}
		}
		
		public byte[] Foto
		{
			get
			{
				byte[] Value = default(byte[]);
				Value = _Foto;
				return Value;
			}
			set
			{
				// The array reference is stored, not copied, so later changes to the caller's
				// array show through Foto.
				_Foto = value;
			}
		}
		
		public DateTime UltimoAcesso
		{
			get
			{
				DateTime Value = default(DateTime);
				Value = _UltimoAcesso;
				return Value;
			}
			set
			{
				_UltimoAcesso = value;
			}
		}
		
		public long Acessos
		{
			get
			{
				long Value = default(long);
				Value = _Acessos;
				return Value;
			}
			set
			{
				// A long counter that this class only stores; it is 0 after construction.
				_Acessos = value;
			}
		}
		
		public bool Favorito
		{
			get
			{
				bool Value = default(bool);
				Value = _Favorito;
				return Value;
			}
			set
			{
				// False after construction.
				_Favorito = value;
			}
		}
		
		public Categoria T_Categoria
		{
			get
			{
				Categoria Value = default(Categoria);
				Value = _T_Categoria;
				return Value;
			}
			set
			{
				// Stored independently of the numeric Categoria property.
				_T_Categoria = value;
			}
		}
		
		public System.Drawing.Image T_Thumbnail
		{
			get
			{
				System.Drawing.Image Value = default(System.Drawing.Image);
				Value = _T_Thumbnail;
				return Value;
			}
			set
			{
				_T_Thumbnail = value;
			}
		}
		
		#endregion
		#region "Métodos Sobrescritos"
		
		/// <summary>
		/// Returns Nome, so a Contato formatted as text shows its name.
		/// </summary>
		public override string ToString()
		{
			return Nome;
		}
		
		#endregion
		
	}
}
