namespace MySessionController3Dx
{
    partial class RevisionList
    {
        private CefHelper.MyCefHelper cefHelper;
    }
}
