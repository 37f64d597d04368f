namespace FML.NATIVE
{
    public partial class ERROR
    {
        /// <summary>Parameter: Message shown as the title.</summary>
        public string MSG;
    }
}
