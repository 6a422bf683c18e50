/*
 * Holds a name/value pair as two settable strings, with no behaviour.
 */
namespace DB
{
    public class parametriDb
    {
        public string Nome
        {
            get;
            set;
        }

        public string Valore
        {
            get;
            set;
        }

        public parametriDb()
        {
        }
    }
}
