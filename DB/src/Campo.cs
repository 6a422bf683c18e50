namespace DB
{
    public class Campo
    {
        /// <summary>
        /// Nome campo.
        /// </summary>
        public string Nome { get; set; }

        /// <summary>
        /// Tipo di appartenenza del campo.
        /// </summary>
        public string Tipo { get; set; }

        public Campo()
        {

        }
    }
}
