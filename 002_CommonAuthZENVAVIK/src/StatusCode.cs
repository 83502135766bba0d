namespace CommonAuth.ZENVAVIK
{
    /// <summary>
    /// How a sign-in, refresh or sign-out ended.
    /// </summary>
    internal enum StatusCode
    {
        Success,
        Canceled,
        Failed
    }
}
