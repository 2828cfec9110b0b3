/*
 * Handles actions on selected BankLink grid rows: setting each row's file status on the web
 * service and in the row itself, and downloading each row's data into a .bko file under the queue
 * folder. Downloads run on a BackgroundWorker, whose DoWork fetches a DataSet per row, serializes
 * chosen fields and tables as WDDX and writes the file, reporting progress in blocks of 100 per
 * item. The last report for each item carries its row, and the ProgressChanged handler then marks
 * that row Downloaded on the service and locally. RunWorkerCompleted hides the busy display and
 * shows any error raised during the work.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;

using System.IO;

using Mueller.Wddx;

using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data
{
  internal class BankLinkWorker
  {
    private IMainFormView mainFormView;

    public BankLinkWorker(IMainFormView mainFormView)
    {
      this.mainFormView = mainFormView;
    }

    public void SetSelectedBankLinkAreaFileStatus(GridSelectionData selectedRowData, BankLinkFileStatuses status)
    {
      if (selectedRowData.SelectedItems.Count > 0)
      {
        // Only a Deleted status asks for confirmation; declining returns before any service call
        // or row change.
        if (status == BankLinkFileStatuses.Deleted)
        {
          if (! mainFormView.ConfirmAction("Confirm File Delete", "Are you sure you wish to delete the selected CodeIT files?"))
          {
            return;
          }
        }

        // The loop runs over a copied array, so changes to the selection list during the loop do
        // not affect it.
        GridRowData[] selectedRows = new GridRowData[selectedRowData.SelectedItems.Count];
        selectedRowData.SelectedItems.CopyTo(selectedRows, 0);

        foreach (GridRowData row in selectedRows)
        {
          if (row.RowData != null)
          {
            int webspaceID = (int) row.RowData["WebSpaceID"];
            string filename = row.RowData["Filename"].ToString();

            // The service is updated before the row, so if the call throws, that row and all later
            // rows stay unchanged and the exception propagates.
            SCMServiceFactory.WebService.SetBanklinkFileStatus(Globals.WSSettings, webspaceID, filename, (int) status);
            row.RowData["Status"] = Convert.ToInt32(status);
            row.RowData["StatusText"] = status.ToString();
          }
        }
      }
    }

    public void DownloadSelectedBankLinkAreaFiles(GridSelectionData selectedRowData)
    {
      if (selectedRowData.SelectedItems.Count > 0)
      {
        // Each item gets 100 progress units, so the maximum is the item count times 100; two items
        // give 200.
        mainFormView.ShowBusy("Downloading BankLink Files", 0, selectedRowData.SelectedItems.Count * 100);

        BackgroundWorker bw = new BackgroundWorker();
        bw.WorkerReportsProgress = true;
        bw.WorkerSupportsCancellation = false;
        bw.DoWork += new DoWorkEventHandler(DownloadSelectedBankLinkAreaFilesAsync);
        bw.RunWorkerCompleted += new RunWorkerCompletedEventHandler(DownloadSelectedBankLinkAreaFiles_RunWorkerCompleted);
        bw.ProgressChanged += new ProgressChangedEventHandler(DownloadSelectedBankLinkAreaFiles_ProgressChanged);

        //Start the background worker.
        bw.RunWorkerAsync(selectedRowData);
      }
    }

    private void DownloadSelectedBankLinkAreaFilesAsync(object sender, DoWorkEventArgs e)
    {
      GridSelectionData selectedRowData = (GridSelectionData)e.Argument;
      if (selectedRowData.SelectedItems.Count > 0)
      {
        // Example: a filename ABC becomes QueueLocation\Banklink\ABC.bko.
        string banklinkPath = string.Format("{0}\\Banklink\\", Globals.RegistrySettings.QueueLocation);
        int currentItem = 0;
        foreach (GridRowData row in selectedRowData.SelectedItems)
        {
          if (row.RowData != null)
          {
            int webspaceID = (int) row.RowData["WebSpaceID"];
            string filename = row.RowData["Filename"].ToString();

            BackgroundWorker worker = sender as BackgroundWorker;
            string bankLinkFile = String.Format("{0}{1}.bko", banklinkPath, filename);
            // A filename that resolves outside the Banklink folder is skipped, but it still uses
            // up its 100 units so later items keep their progress offsets.
            if (!IsPathInFolder(banklinkPath, bankLinkFile))
            {
              currentItem++;
              worker.ReportProgress(currentItem * 100);
              continue;
            }
            // Steps within an item report +10, +30, +40, +60 and +90; for the second item
            // (currentItem 1) these are 110, 130, 140, 160 and 190, then 200.
            worker.ReportProgress((currentItem * 100) + 10);
            
            DataSet dataSet = SCMServiceFactory.WebService.GetBankLinkData(Globals.WSSettings, webspaceID, filename);
            worker.ReportProgress((currentItem * 100) + 30);
            
            Hashtable wddxTable = new Hashtable();
            // Only row 0 of the Info table is read, so Info needs at least one row or the indexer
            // throws.
            wddxTable.Add("FILE SEQUENCE", dataSet.Tables["Info"].Rows[0]["FILE SEQUENCE"]);
            wddxTable.Add("CLIENT NAME", dataSet.Tables["Info"].Rows[0]["CLIENT NAME"]);
            wddxTable.Add("CLIENT CODE", dataSet.Tables["Info"].Rows[0]["CLIENT CODE"]);
            wddxTable.Add("START DATE", dataSet.Tables["Info"].Rows[0]["START DATE"]);
            wddxTable.Add("END DATE", dataSet.Tables["Info"].Rows[0]["END DATE"]);
            wddxTable.Add("TRANSACTION INFO", dataSet.Tables["Tran"]);
            wddxTable.Add("TRANSACTION DETAIL", dataSet.Tables["TranDetail"]);
            WddxSerializer wddx = new WddxSerializer();
            worker.ReportProgress((currentItem * 100) + 40);
            
            string serializedData = wddx.Serialize(wddxTable);
            worker.ReportProgress((currentItem * 100) + 60);
            // The append flag is false, so an existing file of the same name is overwritten.
            using (StreamWriter writer = new StreamWriter(bankLinkFile, false))
            {
              writer.Write(serializedData);
              writer.Close();
            }
            worker.ReportProgress((currentItem * 100) + 90);
            currentItem++;
            // Only this report passes the row as user state, which tells the ProgressChanged
            // handler that the item finished.
            worker.ReportProgress(currentItem * 100, row);
          }
        }
      }
    }

    private void DownloadSelectedBankLinkAreaFiles_ProgressChanged(object sender, ProgressChangedEventArgs e)
    {
      // Reports without a row only move the busy display; a skipped item never reaches the status
      // update.
      if (e.UserState != null)
      {
        GridRowData row = e.UserState as GridRowData;
        if (row.RowData != null)
        {
          int webspaceID = (int)row.RowData["WebSpaceID"];
          string filename = row.RowData["Filename"].ToString();
          BankLinkFileStatuses status = BankLinkFileStatuses.Downloaded;
          SCMServiceFactory.WebService.SetBanklinkFileStatus(Globals.WSSettings, webspaceID, filename, (int)status);
          row.RowData["Status"] = Convert.ToInt32(status);
          row.RowData["StatusText"] = status.ToString();
        }
      }
      // The third argument is 0 here, while the opening call passed the item count times 100.
      mainFormView.ShowBusy("Downloading BankLink Files.", e.ProgressPercentage, 0);
    }

    private void DownloadSelectedBankLinkAreaFiles_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
    {
      mainFormView.HideBusy();
      if (e.Error != null)
      {
        // Exceptions thrown in DoWork arrive here in e.Error instead of reaching the caller.
        mainFormView.ShowUserMessage(TraceLevel.Error, e.Error.ToString());
      }
    }

    private static bool IsPathInFolder(string folder, string path)
    {
      // Both paths are resolved to full paths, and a separator is appended to the folder, so
      // C:\Banklink\ does not match C:\BanklinkOld\x. The match ignores case.
      string folderFull = Path.GetFullPath(folder);
      if (!folderFull.EndsWith(Path.DirectorySeparatorChar.ToString()))
      {
        folderFull += Path.DirectorySeparatorChar;
      }
      return Path.GetFullPath(path).StartsWith(folderFull, StringComparison.OrdinalIgnoreCase);
    }
  }
}
