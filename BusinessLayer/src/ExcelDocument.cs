/*
 * Saves the active workbook of a given Excel application into a folder built from stored document
 * settings, then records the saved file in the database. The client, project, subfolder and year
 * must be set, or setDocument called, before saving, because getFileSavePath reads them. SaveToOTP
 * creates the folder when it is missing and finds the saved file's extension by scanning that
 * folder. It reports any failure in a message box and by returning false.
 */
using System;
using System.Windows.Forms;
using System.Data;
using System.IO;
using System.Reflection;
using Microsoft.Office.Interop.Excel;
using LinqLayer;
using BusinessLayer;
using DataAccessLayer;

namespace BusinessLayer
{
    /// <summary>
    /// Excel Documents are important documents which are to be saved when created.
    /// </summary>
    public class ExcelDocument:IDocument
    {
        #region Properties
        /// <summary>
        /// The Excel instance whose ActiveWorkbook SaveToOTP saves; only the constructor sets it.
        /// </summary>
        private Microsoft.Office.Interop.Excel.Application ExcelApp;
        private string FileName;
        public string fileName
        {
            get
            {
                return FileName;
            }
            set
            {
                FileName = value;
            }
        }
        /// <summary>
        /// Recomputed on each read, so every read queries the settings table again.
        /// </summary>
        public string filePath
        {
            get
            {
                return getFileSavePath(); 
            }
        }
        /// <summary>
        /// Starts null, as do project, year and subfolder, and getFileSavePath dereferences them.
        /// </summary>
        private Client client;
        public Client setClient
        {
            set
            {
                client = value;
            }
        }
        private Year year;
        public Year setYear
        {
            get
            {
                return year;
            }
            set
            {
                year = value;
            }
        }
        private Project project;
        public Project setProject
        {
            set
            {
                project = value;
            }
        }
        private SubFolder subfolder;
        public SubFolder setSubFolder
        {
            set
            {
                subfolder = value;
            }
        }
        private string DocNote;
        public string docNote
        {
            get { return DocNote; }
            set { DocNote = value; }
        }
        DataFactory df = new DataFactory();
        /// <summary>
        /// Passed for each optional SaveAs argument so that Excel applies its own default there.
        /// </summary>
        object oMissing = System.Reflection.Missing.Value;

        #endregion
        /// <summary>
        /// Required Constructor
        /// </summary>
        /// <param name="excelApp">Application</param>
        /// <param name="fileName">File Name without a pathway</param>
        public ExcelDocument(Microsoft.Office.Interop.Excel.Application excelApp, string fileName)
        {
            ExcelApp = excelApp;
            FileName = fileName;
        }
        /// <summary>
        /// Replaces all four context objects with new default instances and discards any that were
        /// set earlier.
        /// </summary>
        public void setDocument()
        {
            client = new Client();
            year = new Year();
            project = new Project();
            subfolder = new SubFolder();
        }
        /// <summary>
        /// Save the document to the Office Tools Pro Hard Drive location
        /// </summary>
        /// <returns>If it was successful or not.</returns>
        public bool SaveToOTP()
        {
            try
            {
                object filename = getFileSavePath();
                // The folder is the text before the last backslash; if there is none, Substring
                // throws and the catch returns false.
                if (Directory.Exists(getFileSavePath().Substring(0, getFileSavePath().LastIndexOf('\\'))))
                {
                    // The final Local argument is left at its default so the save does not use the
                    // Excel UI locale.
                    ExcelApp.ActiveWorkbook.SaveAs(filename, XlFileFormat.xlOpenXMLWorkbook, oMissing, oMissing, oMissing, oMissing, XlSaveAsAccessMode.xlNoChange, oMissing, oMissing, oMissing, oMissing, oMissing);
                }
                else
                {
                    Directory.CreateDirectory(getFileSavePath().Substring(0, getFileSavePath().LastIndexOf('\\')));
                    ExcelApp.ActiveWorkbook.SaveAs(filename, XlFileFormat.xlOpenXMLWorkbook, oMissing, oMissing, oMissing, oMissing, XlSaveAsAccessMode.xlNoChange, oMissing, oMissing, oMissing, oMissing, oMissing);
                }
                  // The saved name can carry an extension that FileName lacks, so the folder is
                  // scanned for it.
                  DirectoryInfo di = new DirectoryInfo(getFileSavePath().Substring(0, getFileSavePath().LastIndexOf("\\")));
                string fileExt = string.Empty;
                foreach (FileInfo fl in di.GetFiles())
                {
                    try
                    {
                        // A match starts with FileName and is longer than it: for Budget, the file
                        // Budget.xlsx sets fileExt to .xlsx. The last match listed wins, and with
                        // no match fileExt stays empty.
                        if (fl.Name.Contains(FileName) && !fileName.Contains(fl.Name) && fl.Name.Substring(0, fileName.Length) == FileName)
                        {
                            fileExt = fl.Extension;
                        }
                    }
                    catch (Exception ex)
                    {

                    }
                }
                //Dumping all of the file information into the database.
                df.dbCreateDocumentRecord(client.clientID, FileName + fileExt + "#" + getFileSavePath() + fileExt + "#", DocNote, project.projectID
                    , "Microsoft Excel Worksheet", System.DateTime.Today, System.DateTime.Today, subfolder.subFolderID, FileName, fileExt, getFileSavePath().Substring(0, getFileSavePath().LastIndexOf('\\')).ToString(), year.YearValue);
                 
               
            }
            catch (Exception ex)
            {
                // A failure after the save, for example in the record insert, still returns false
                // even though the workbook was already written.
                MessageBox.Show(ex.Message + "\nSaveToOTP:ExcelDocument");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Builds the full path without an extension from the first settings row. It starts with
        /// the root folder and the client segment. Selection 2 adds the project segment, selection
        /// 3 adds the year and project segments, and any other value adds nothing. The subfolder
        /// segment follows when fldDocManageFileType is true, and FileName comes last.
        /// </summary>
        private string getFileSavePath()
        {
            try
            {
                string fileLocationPath;
                //dbLoc contains information about document save locations
                DataTable dbLoc = df.dbGetMyDocumentInfo();

                // Only the first row is read; an empty table throws here, and the error reaches
                // SaveToOTP.
                fileLocationPath = dbLoc.Rows[0]["fldDocumentManageFoldersPath"].ToString().Trim();
                fileLocationPath = fileLocationPath + client.PathFriendlyClientName;

                switch (int.Parse(dbLoc.Rows[0]["fldDocumentManageFoldersSelection"].ToString().Trim()))
                {
                    case 2:
                        fileLocationPath = fileLocationPath + project.PathFriendlyProjectName;
                        break;
                    case 3:
                        fileLocationPath = fileLocationPath + year.PathFriendlyYear + project.PathFriendlyProjectName;
                        break;
                    default:
                        break;
                }

                // bool.Parse accepts True or False in any letter case; any other text throws.
                if (bool.Parse(dbLoc.Rows[0]["fldDocManageFileType"].ToString()) == true)
                {
                    fileLocationPath = fileLocationPath + subfolder.PathFriendlySubFolderName;
                }

                return fileLocationPath + FileName;
            }
            catch (Exception)
            {
                // A failure reaches the caller, so no error text is taken for a path; SaveToOTP
                // shows it and returns false.
                throw;
            }
        }
    }
}
