namespace DrariVia.LorroLio
{
    /// <summary>
    /// Direction in which grid columns are counted.
    /// </summary>
    public enum GridColumnCountDirection
    {
        RightToLeft
    }
}
