using file_exp;

// Usage: Example.exe LANG LEFT_FILE RIGHT_FILE   (LANG is EN, FR or ES)
static class Example
{
    [System.STAThread]
    static void Main(string[] args)
    {
        FileExplorer.sLang = args[0];
        FileExplorer.sFilenameS = args[1];
        FileExplorer.sFilenameT = args[2];
        FileExplorer.OpenForm(true, true, false);
    }
}
