/*
 * Contract for a document that takes a client, project, subfolder and year, has a name, a note and
 * a computed path, and saves itself through SaveToOTP.
 */
namespace BusinessLayer
{
    public interface IDocument
    {
        Client setClient
        {
            set;
        }
        Project setProject
        {
            set;
        }
        SubFolder setSubFolder
        {
            set;
        }
        string fileName
        {
            get;
            set;
        }
        string filePath
        {
            get;
        }
        Year setYear
        {
            get;
            set;
        }
        string docNote
        {
            get;
            set;
        }
        bool SaveToOTP();
        void setDocument();
    }
}
