/*
 * Builds an active Categoria that stands for every category, with code and colour set to TODAS
 * (-1).
 */
namespace SIC.Objects
{
    public class Todas:Categoria
	{

        #region "Construtores"

        public Todas(string Name)
        {
            Codigo = (int)Categoria.eCor.TODAS;
            Descricao = Name;
            Cor = Categoria.eCor.TODAS;
            Status = true;
        }
        #endregion
    }
}
