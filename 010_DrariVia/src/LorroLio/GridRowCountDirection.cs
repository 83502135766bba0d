namespace DrariVia.LorroLio
{
    /// <summary>
    /// Direction in which grid rows are counted.
    /// </summary>
    public enum GridRowCountDirection
    {
        BottomToTop
    }
}
