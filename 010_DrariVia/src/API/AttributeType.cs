namespace DrariVia.API
{
    /// <summary>
    /// Kind of drawing characteristic; decides how its measurements are judged.
    /// </summary>
    public enum AttributeType
    {
        Dimension,
        GeomTolerance,
        SurfaceFinish,
        Symbol,
        Other,
        Note
    }
}
