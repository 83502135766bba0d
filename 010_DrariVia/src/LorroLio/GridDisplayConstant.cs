namespace DrariVia.LorroLio
{
    /// <summary>
    /// What of the grid is shown.
    /// </summary>
    public enum GridDisplayConstant
    {
        GridAndLabels
    }
}
