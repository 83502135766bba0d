namespace DrariVia.API
{
    /// <summary>
    /// Kind of a stored measurement: a numeric reading or a non-variable status word (Pass, Marginal, Fail).
    /// </summary>
    public enum MeasurementType
    {
        Variable,
        NonVariable
    }
}
