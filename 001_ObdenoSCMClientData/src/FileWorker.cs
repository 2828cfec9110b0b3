/*
 * Carries out file actions on selected grid rows whose RowObject is a WebSpaceFile: deleting,
 * marking as read, showing properties, opening and saving. Rows holding any other object are
 * skipped. Open and save build SyncObjects and hand them to a FileTransferWorker, which is shown
 * through a progress view from the view loader. The main form's focus is disabled while a transfer
 * runs and is restored, with the progress view closed, when the worker raises WorkCompleted.
 */
using System;
using System.IO;

using Obdeno.SCMClient.Data.FileTransfer;

using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.SCMService;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data
{
  internal class FileWorker
  {
    private IMainFormView mainFormView;
    private IViewLoader viewLoader;

    public FileWorker(IMainFormView mainFormView, IViewLoader viewLoader)
    {
      this.mainFormView = mainFormView;
      this.viewLoader = viewLoader;
    }

    public bool DeleteSelectedFiles(GridSelectionData selectedRowData)
    {
      // Returns true if at least one file was deleted, which lets the caller decide whether to
      // refresh.
      bool result = false;
      if (selectedRowData.SelectedItems.Count > 0)
      {
        WebSpaceFile webspacefile;
        foreach (GridRowData row in selectedRowData.SelectedItems)
        {
          webspacefile = row.RowObject as WebSpaceFile;
          if (webspacefile != null)
          {
            // Confirmation is asked for each file, so the user can keep some files and delete
            // others in one pass.
            if (mainFormView.ConfirmAction("Confirm File Delete", string.Format("Are you sure you wish to delete the file \"{0}\"?", webspacefile.Title.Trim())))
            {
              SCMServiceFactory.WebService.DeleteWebSpaceFile(Globals.WSSettings, webspacefile.SecureAreaId, webspacefile.ID);
              result = true;
            }
          }
        }
      }

      return result;
    }

    public bool SetFileReadAdminStatus(GridSelectionData selectedRowData, bool fileRead)
    {
      // Unlike delete, there is no confirmation; the result is true as soon as one WebSpaceFile
      // row is updated.
      bool result = false;
      if (selectedRowData.SelectedItems.Count > 0)
      {
        WebSpaceFile webspacefile;
        foreach (GridRowData row in selectedRowData.SelectedItems)
        {
          webspacefile = row.RowObject as WebSpaceFile;
          if (webspacefile != null)
          {
            SCMServiceFactory.WebService.SetFileReadAdmin(Globals.WSSettings, webspacefile.SecureAreaId, webspacefile.ID, fileRead);
            result = true;
          }
        }
      }

      return result;
    }

    public void ShowSelectedFileProperties(GridSelectionData selectedRowData)
    {
      // Acts only when exactly one row is selected; with zero or several rows it does nothing.
      if (selectedRowData.SelectedItems.Count == 1)
      {
        WebSpaceFile webspacefile = selectedRowData.SelectedItems[0].RowObject as WebSpaceFile;
        if (webspacefile != null)
        {
          viewLoader.ShowFilePropertiesDialog(webspacefile);
        }
      }
    }

    public void OpenActiveFile(GridSelectionData selectedRowData)
    {
      if (selectedRowData.SelectedItems.Count == 1)
      {
        WebSpaceFile webspacefile = selectedRowData.SelectedItems[0].RowObject as WebSpaceFile;
        if (webspacefile != null)
        {
          //open to temp path
          string filepath = Path.GetTempPath() + "\\" + webspacefile.Title + "." + webspacefile.Label;
          // A title or label that resolves outside the temp folder stops the open with no message.
          if (!IsPathInFolder(Path.GetTempPath(), filepath))
          {
            return;
          }

          SyncObject syncobj = new SyncObject(SyncObject.SyncObjectType.Open);
          syncobj.WebSpaceID = webspacefile.SecureAreaId;
          syncobj.CategoryID = webspacefile.FolderID;
          syncobj.FileID = webspacefile.ID;
          syncobj.Bytes = webspacefile.Size;
          syncobj.FilePath = filepath;
          syncobj.Title = webspacefile.Title;

          IFileTransferProgress progress = viewLoader.ShowFileTransferProgress();
          FileTransferWorker ftw = new FileTransferWorker(mainFormView, progress);
          ftw.WorkCompleted += new EventHandler(HandleFileTransferCompleted);
          // Focus stays off until HandleFileTransferCompleted runs.
          mainFormView.AllowFocus = false;

          ftw.DownloadFile(syncobj);
        }
      }
    }

    public void SaveSelectedFiles(GridSelectionData selectedRowData)
    {
      if (selectedRowData.SelectedItems.Count > 0)
      {
        string saveFolder = string.Empty;
        string savePath = string.Empty;
        WebSpaceFile webspacefile;
        FileTransferWorker ftw = null;
        string title;

        foreach (GridRowData row in selectedRowData.SelectedItems)
        {
          webspacefile = row.RowObject as WebSpaceFile;
          if (webspacefile != null)
          {
            // The first file always prompts for a destination; later files skip the dialog only
            // when a shared folder was confirmed.
            if (string.IsNullOrEmpty(saveFolder))
            {
              title = webspacefile.Title;
              // The label is appended only if .label is missing from the title: with Label pdf,
              // report becomes report.pdf and report.pdf stays as it is.
              if (title.IndexOf(string.Format(".{0}",webspacefile.Label)) < 0)
              {
                title = string.Format("{0}.{1}", title, webspacefile.Label);
              }
              savePath = mainFormView.GetDestinationFolder(title, SCMClientUtilities.GetFileSaveFilter(string.Format(".{0}", webspacefile.Label)));
              // With several rows and a chosen path, the user is asked whether all files should go
              // into that folder.
              if (! string.IsNullOrEmpty(savePath) && selectedRowData.SelectedItems.Count > 1)
              {
                saveFolder = Path.GetDirectoryName(savePath);
                if (! mainFormView.ConfirmAction("Save as", string.Format("Save all selected files into {0}", saveFolder)))
                {
                  // Declining leaves the chosen savePath in place, so this file is still saved
                  // there, and the next file prompts again.
                  saveFolder = string.Empty;
                }
              }
            }
            else
            {
              // Later files take the name Title.Label inside the confirmed folder, without the
              // label check used for the first file.
              savePath = saveFolder + "\\" + webspacefile.Title + "." + webspacefile.Label;
              if (!IsPathInFolder(saveFolder, savePath))
              {
                savePath = string.Empty;
              }
            }

            // An empty path, from a cancelled dialog or a path outside the folder, skips only this
            // file.
            if (!string.IsNullOrEmpty(savePath))
            {
              SyncObject syncobj = new SyncObject(SyncObject.SyncObjectType.Download);
              syncobj.WebSpaceID = webspacefile.SecureAreaId;
              syncobj.CategoryID = webspacefile.FolderID;
              syncobj.FileID = webspacefile.ID;
              syncobj.Bytes = webspacefile.Size;
              syncobj.FilePath = savePath;
              syncobj.Title = webspacefile.Title;

              // One worker and progress view are created on the first download and reused for the
              // rest of the loop.
              if (ftw == null)
              {
                IFileTransferProgress progress = viewLoader.ShowFileTransferProgress();
                ftw = new FileTransferWorker(mainFormView, progress);
                ftw.WorkCompleted += new EventHandler(HandleFileTransferCompleted);
                mainFormView.AllowFocus = false;
              }
              ftw.DownloadFile(syncobj);
            }
          }
        }
      }
    }

    private void HandleFileTransferCompleted(object sender, EventArgs e)
    {
      // Undoes the AllowFocus = false set when the worker was created.
      mainFormView.AllowFocus = true;
      viewLoader.CloseFileTransferProgress();
    }

    private static bool IsPathInFolder(string folder, string path)
    {
      // Example: folder C:\Temp becomes C:\Temp\, so C:\Temp\a.pdf passes and C:\TempOther\a.pdf
      // fails. The comparison ignores case.
      string folderFull = Path.GetFullPath(folder);
      if (!folderFull.EndsWith(Path.DirectorySeparatorChar.ToString()))
      {
        folderFull += Path.DirectorySeparatorChar;
      }
      return Path.GetFullPath(path).StartsWith(folderFull, StringComparison.OrdinalIgnoreCase);
    }

  }
}
