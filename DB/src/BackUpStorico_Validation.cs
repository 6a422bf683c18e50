namespace DB
{
    public class BackUpStorico_Validation
    {

        public BackUpStorico_Validation()
        {
        }
    } //End Class

} //end Namespace
