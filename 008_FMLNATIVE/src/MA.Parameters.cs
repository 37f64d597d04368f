namespace FML.NATIVE
{
    public partial class MA
    {
        /// <summary>Parameter: Period.</summary>
        public double N;
    }
}
