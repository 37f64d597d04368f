namespace FML.NATIVE
{
    public partial class HL
    {
        /// <summary>Parameter: Level.</summary>
        public double N;
    }
}
