namespace CommonAuth.ZENVAVIK
{
    /// <summary>
    /// Which step failed when the status is Failed.
    /// </summary>
    internal enum ErrorCode
    {
        None,
        NotLoggedIn,
        RefreshFailed
    }
}
