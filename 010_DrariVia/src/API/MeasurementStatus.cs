namespace DrariVia.API
{
    /// <summary>
    /// Result of checking a measurement against its characteristic.
    /// </summary>
    public enum MeasurementStatus
    {
        Unknown,
        Pass,
        Fail,
        MarginalPass
    }
}
