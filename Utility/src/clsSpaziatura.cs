namespace Utility
{
    // Valore nella forma "{ Value = x }": QueryCustom.AddParameters ne toglie "{", "}", "=", "Value" e gli spazi.
    public class clsSpaziatura<T>
    {
        public T Value { get; private set; }

        public clsSpaziatura(T value)
        {
            Value = value;
        }

        public override string ToString()
        {
            return "{ Value = " + Value + " }";
        }
    }
}
