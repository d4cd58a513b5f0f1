/*
 * Groups shared enums and exception types inside a sealed class with no members of its own. One
 * enum lists languages and the other a set of status values. The exceptions differ only by type,
 * and BusinessException also carries a row identifier.
 */
using System;

namespace SIC.Objects
{
    public sealed class Geral
	{
        #region "Enumeradores"

        public enum eLanguage : byte
        {
            /// <summary>
            /// INDEFINIDO is 0, so default(eLanguage) yields it.
            /// </summary>
            INDEFINIDO = 0,
            PORTUGUES = 1,
            INGLES = 2,
            ESPANHOL = 3,
            TALIAN = 4
        }

        public enum eStatus : byte 
        {
            /// <summary>
            /// PRONTO is 0, so an unset eStatus field reads as PRONTO.
            /// </summary>
            PRONTO = 0,
            INSERIR = 1,
            EDITAR = 2,
            LENDO = 3,
            GRAVANDO = 4,
            EXCLUINDO = 5,
            LOCALIZANDO = 6,
            CARREGANDO = 7,
            LOCALIZAR = 8
        }

        #endregion

        #region "Exceptions"

        public class BusinessException : Exception
        {
            #region "Declaração de Variáveis"

            /// <summary>
            /// Typed as object so any kind of key can be attached; null when none is given.
            /// </summary>
            private object _RowID;

            #endregion
            #region "Propriedades"

            public object RowID
            {
                get
                {
                    object Value = default(object);
                    Value = _RowID;
                    return Value;
                }
                set
                {
                    _RowID = value;
                }
            }

            #endregion
            #region "Construtores"

            public BusinessException(string message)
                : base(message)
            {
                _RowID = null;
            }

            /// <summary>
            /// The field is cleared and then set through RowID, so rowID may be null.
            /// </summary>
            public BusinessException(string message, object rowID) : base(message)
            {
                _RowID = null;
                this.RowID = rowID;
            }

            #endregion
            
        }

        /// <summary>
        /// This and the three exceptions below add nothing beyond the message, so they can be told
        /// apart only by type.
        /// </summary>
        public class DatabaseException : Exception
        {
            public DatabaseException(string message) : base(message)
            {
            }
        }

        public class DatabaseOlderException : Exception
        {
            public DatabaseOlderException(string message) : base(message)
            {
            }
        }

        public class DatabaseNewerException : Exception
        {
            public DatabaseNewerException(string message) : base(message)
            {
            }
        }

        public class LicenseException : Exception
        {
            public LicenseException(string message) : base(message)
            {
            }
        }

        #endregion
    }
}
