/*
 * Plain data holder for a category: two integer auto-properties and a description string, with an
 * empty constructor.
 */
namespace Utility
{
    public class Categoria
    {
        public int numDocInCat
        {
            get;
            set;
        }

        public int idCategoria
        {
            get;
            set;
        }

        public Categoria() { }

        public string DescrizioneCategoria
        {
            get;
            set;
        }
    }
}
