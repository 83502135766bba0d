namespace BelnoVio.Model
{
    /// <summary>
    /// Plus and minus tolerance that apply to values of one decimal precision.
    /// </summary>
    public class PrecisionTolerance
    {
        public int Precision { get; set; }
        public string PlusTol { get; set; }
        public string MinusTol { get; set; }
    }
}
