/*
 * Backs up one file named on the command line as a timestamped zip archive in a given folder. Main
 * checks the arguments, clears and recreates a work folder under the current directory, copies the
 * file into it, and zips that folder to the destination. It then reports the result on the console
 * and in a message box, and removes the work folder with DeleteDirectory.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
using System.IO.Compression;
using pzip.My;

namespace pzip
{
    internal static class Module1
    {
        [STAThread]
        public static void Main()
        {
            string sourceFilePath = null, destinationDirectoryPath = null;
            try
            {
                Console.WriteLine("Windows command line zip utility by Contoso Labs");
                string[] commandArgs = Environment.GetCommandLineArgs();
                int cnt = commandArgs.Length;
                // GetCommandLineArgs puts the program path at index 0, so a count of 3 means
                // exactly two user arguments: the source file and the destination folder.
                if (cnt == 3)
                {
                    sourceFilePath = commandArgs[1];
                    destinationDirectoryPath = commandArgs[2];
                    Console.WriteLine("Running as: pzip  " + sourceFilePath + " " + destinationDirectoryPath);
                }
                else if (cnt == 1 || cnt == 2)
                {
                    Console.WriteLine("Usage: pzip SourceFilePath DestinationFolder");
                    Console.WriteLine(@"Like : pzip ""C:\Work\MyFile.jpg"" ""D:\Backup""");
                    ProjectData.EndApp();
                }
                else
                {
                    ProjectData.EndApp();
                }
                // The stamp runs from year down to second, so repeated backups of the same file
                // get distinct names unless two run within one second.
                string dateNow = DateTime.Now.ToString("yyyyMMddHHmmss");
                string workingDirectoryPath = "pzip_work";

                // The folder is cleared first because CreateFromDirectory zips everything in it,
                // and the archive should hold only the copied file.
                if (Directory.Exists(workingDirectoryPath))
                    DeleteDirectory(workingDirectoryPath);
                if (!Directory.Exists(workingDirectoryPath))
                    MyProject.Computer.FileSystem.CreateDirectory(workingDirectoryPath);

                MyProject.Computer.FileSystem.CopyFile(sourceFilePath, workingDirectoryPath + @"\" + Path.GetFileName(sourceFilePath));
                // For C:\Work\MyFile.jpg and D:\Backup this gives
                // D:\Backup\MyFile.jpg.<stamp>.zip.
                string destinationFilePath = destinationDirectoryPath + @"\" + Path.GetFileName(sourceFilePath) + "." + dateNow + ".zip";
                ZipFile.CreateFromDirectory(workingDirectoryPath, destinationFilePath);
                Console.WriteLine("Output file = " + destinationFilePath);
                Interaction.MsgBox(sourceFilePath + "\r\nBacked up to:\r\n" + destinationFilePath);

                if (Directory.Exists(workingDirectoryPath))
                    DeleteDirectory(workingDirectoryPath);
            }
            catch (Exception ex)
            {
                Interaction.MsgBox(ex.Message);
                Console.WriteLine(ex.ToString());
            }
        }

        private static void DeleteDirectory(string path)
        {
            if (Directory.Exists(path))
            {
                foreach (string file in Directory.GetFiles(path))
                {
                    // The copy keeps the source's attributes; a read-only file cannot be deleted.
                    File.SetAttributes(file, FileAttributes.Normal);
                    File.Delete(file);
                }

                foreach (string dir in Directory.GetDirectories(path))
                {
                    DeleteDirectory(dir);
                }
                // Directory.Delete without the recursive flag needs an empty folder, so files and
                // subfolders are removed first.
                Directory.Delete(path);
            }
        }
    }
}
