namespace DrariVia.API.Model
{
    /// <summary>
    /// The properties of a characteristic that its measurements are checked against.
    /// </summary>
    public interface IMeasurable
    {
        AttributeType Type { get; }
        string Nominal { get; }
        string LowerLimit { get; }
        string UpperLimit { get; }
        bool Basic { get; }
        bool RefChar { get; }
    }
}
