/*
 * Plain data shape carrying an error message and its call stack.
 */
namespace VELTADEX.Dll
{
    public class ApiErroreRisposta
    {
        public string Messaggio { get; set; }
        public string CallStack { get; set; }
    }
}
