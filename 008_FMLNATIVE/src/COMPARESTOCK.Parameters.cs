namespace FML.NATIVE
{
    public partial class COMPARESTOCK
    {
        /// <summary>Parameter: Symbol of the stock compared.</summary>
        public string STOCKNAME;
    }
}
