namespace RSSReader
{
    /// <summary>
    /// The choices of the purchase flow: the licence period and the way of paying.
    /// </summary>
    public class Buy
    {
        public enum LicensePeriod
        {
            Month,
            Year
        }

        public enum PayMethod
        {
            Qiwi,
            Sberbank,
            Check
        }
    }
}
