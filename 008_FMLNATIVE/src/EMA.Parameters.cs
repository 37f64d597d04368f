namespace FML.NATIVE
{
    public partial class EMA
    {
        /// <summary>Parameter: Period.</summary>
        public double N;
    }
}
