namespace Platform.FileExportData
{
}
