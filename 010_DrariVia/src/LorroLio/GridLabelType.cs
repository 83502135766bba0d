namespace DrariVia.LorroLio
{
    /// <summary>
    /// How grid rows or columns are labelled.
    /// </summary>
    public enum GridLabelType
    {
        Letters,
        Numbers
    }
}
