using System;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;

namespace Obdeno.SCMClient.Data.presenters
{
    /// <summary>
    /// Contains data binding delegate methods for the files data grid.
    /// </summary>
    public class FilesDataGridPresenter
    {
        /// <summary>
        /// Gets the file extension of the file within the given row. This removes the proceeding dot
        /// </summary>
        /// <param name="rowData">The data for the row</param>
        /// <returns>The file extension</returns>
        public string GetFileExtension(GridRowData rowData)
        {
            string result = string.Empty;

            // A typed WebSpaceFile row takes precedence; raw row data is used only when no file
            // object is bound. If neither is present the result stays empty.
            if (rowData.RowObject is WebSpaceFile)
            {
                result = ((WebSpaceFile)rowData.RowObject).Label;
            }
            else if (rowData.RowData != null)
            {
                result = rowData.RowData["label"].ToString();
            }

            // Trim removes dots from both ends, so ".pdf" becomes "pdf" and "pdf." also becomes
            // "pdf".
            return result.Trim(new char[] { '.' });
        }

        /// <summary>
        /// Gets the size of the file displayed as a string.
        /// </summary>
        /// <param name="rowData">The data for the row</param>
        /// <returns>The file size as string</returns>
        public string GetFileSize(GridRowData rowData)
        {
            string result = string.Empty;

            if (rowData.RowObject is WebSpaceFile)
            {
                result = SCMClientUtilities.GetFileSize(((WebSpaceFile)rowData.RowObject).Size);
            }
            else if (rowData.RowData != null)
            {
                // The cast assumes the "size" entry is boxed as a long; a boxed int would throw
                // InvalidCastException here.
                result = SCMClientUtilities.GetFileSize(((long)rowData.RowData["size"]));
            }

            return result;
        }
    }
}
