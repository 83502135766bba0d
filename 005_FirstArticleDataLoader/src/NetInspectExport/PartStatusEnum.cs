/*
 * Part status codes, numbered explicitly from 1 rather than 0.
 */
namespace NetInspectExport 
{
    public enum PartStatusEnum
    {
        NEW = 1,
        EXISTING_REVISION_NUMBER = 2,
        EXISTING_NEW_REVISION_NUMBER = 3,
        NEW_WITH_MEASUREMENTS = 4
    }
}
