/*
 * Drives two dashboard screens of one view: an overall one for all secure areas and one for the
 * area selected in the view. The limits bar and the space and login pie charts come synchronously
 * from the shared Globals.MyWebspaceCache. Each table, and the area login-frequency chart, is
 * filled by a BackgroundWorker that calls SCMServiceFactory.WebService away from the calling
 * thread and hands a DataSet to a completion handler. Each render method clears its widget and
 * shows busy before starting work, and the completion handler hides busy again. The view's
 * SecureAreaTreeContext and SelectedAreaId are shared state that the area completion handlers
 * check, so they can drop results that arrive after the user has moved on.
 */
using System;
using System.Linq;
using System.Data;
using Obdeno.SCMClient.Data.entities;
using Obdeno.SCMClient.Data.views;

namespace Obdeno.SCMClient.Data.presenters {
    /// <summary>
    /// Subscribes to the view's six dashboard tables in its constructor. RenderDashboard and
    /// RenderAreaDashboard are its only public entry points, and every later refresh comes from
    /// table events.
    /// </summary>
    public class SecureAreaDashboardPresenter {
        //---
        // Member variables
        //---
        private ISecureAreasView secureAreasView;
        private IViewLoader viewLoader;

        //---
        // Constructor
        //---
        public SecureAreaDashboardPresenter(ISecureAreasView view, IViewLoader viewLoader) {
            // Both arguments are stored as given. The view must already expose all six tables,
            // because each one is dereferenced just below.
            this.secureAreasView = view;
            this.viewLoader = viewLoader;

            //--- set up the dashboards
            this.secureAreasView.DashboardTableLogins.RowsToDisplay = 5;
            this.secureAreasView.DashboardTableBanklink.RowsToDisplay = 5;
            this.secureAreasView.DashboardTableFiles.RowsToDisplay = 5;

            this.secureAreasView.AreaDashboardTableLogins.RowsToDisplay = 5;
            this.secureAreasView.AreaDashboardTableBanklink.RowsToDisplay = 5;
            this.secureAreasView.AreaDashboardTableFiles.RowsToDisplay = 5;                        

            //---
            // Event Handlers
            //---
            this.secureAreasView.DashboardTableLogins.LinkClicked += new EventHandler<DashboardLinkData>(HandleDashboardLinkClicked);

            // Only the overall logins table has a link handler. Each RowCountChanged event re-runs
            // only the request for the table that raised it, using the new count.
            this.secureAreasView.DashboardTableLogins.RowCountChanged += new EventHandler<DashboardTableRowCountData>(HandleLoginsDashboardTableRowCountChanged);
            this.secureAreasView.DashboardTableBanklink.RowCountChanged += new EventHandler<DashboardTableRowCountData>(HandleBankLinkDashboardTableRowCountChanged);
            this.secureAreasView.DashboardTableFiles.RowCountChanged += new EventHandler<DashboardTableRowCountData>(HandleFilesDashboardTableRowCountChanged);

            // The area tables use separate handlers that add the currently selected area id to
            // their requests.
            this.secureAreasView.AreaDashboardTableLogins.RowCountChanged += new EventHandler<DashboardTableRowCountData>(HandleAreaLoginsDashboardTableRowCountChanged);
            this.secureAreasView.AreaDashboardTableBanklink.RowCountChanged += new EventHandler<DashboardTableRowCountData>(HandleAreaBankLinkDashboardTableRowCountChanged);
            this.secureAreasView.AreaDashboardTableFiles.RowCountChanged += new EventHandler<DashboardTableRowCountData>(HandleAreaFilesDashboardTableRowCountChanged);
        }

        /// <summary>
        /// Renders the Dashboard Items in the SCMView
        /// </summary>
        public void RenderDashboard() {
            // This busy indicator covers only the synchronous work below. The three tables run
            // their own requests and hide their own busy state when each one completes, which can
            // happen after the HideBusy call in this method.
            this.secureAreasView.ShowBusy("Getting dashboard data");

            // Setting the context to none first makes any area-table results still in flight fail
            // their securearea check, so they are dropped instead of being drawn over this screen.
            this.secureAreasView.SecureAreaTreeContext = SecureAreaTreeContextTypes.none;

            //---
            // Display limits bar
            //---
            this.secureAreasView.DiskSpaceAllocated = string.Format("{0:N0} MB", Globals.MyWebspaceCache.DiskSpacePlanned);
            this.secureAreasView.DiskSpaceUsed = string.Format("{0:N} MB", Globals.MyWebspaceCache.TotalDiskSpaceUsed);
            this.secureAreasView.TotalNoAreas = Globals.MyWebspaceCache.WebSpaces.Count.ToString("N0");

            //---
            // Space usage chart
            //---
            this.RenderSpaceUsageChart();

            //---
            // Area usage chart
            //---
            this.RenderAreaUsageChart();            

            //---
            // Recent logins table
            //---
            RenderLoginsDashboardTable(this.secureAreasView.DashboardTableLogins.RowsToDisplay);

            //---
            // Recent files table
            //---
            RenderFilesDashboardTable(this.secureAreasView.DashboardTableFiles.RowsToDisplay);

            //---
            // Recent banklink usage table
            //---
            RenderBankLinkDashboardTable(this.secureAreasView.DashboardTableBanklink.RowsToDisplay);

            // The context is set to dashboard only after the three table requests have been
            // started.
            this.secureAreasView.HideBusy();
            this.secureAreasView.SecureAreaTreeContext = SecureAreaTreeContextTypes.dashboard;
        }

        /// <summary>
        /// Renders the Area Dashboard Items in the SCMView
        /// </summary>
        public void RenderAreaDashboard() {
            // Same shape as RenderDashboard, but every chart and request is limited to the area
            // currently selected in the view.
            this.secureAreasView.ShowBusy("Getting area dashboard data");
            
            // While the context is none, any earlier area results finishing now fail the
            // securearea check and are discarded.
            this.secureAreasView.SecureAreaTreeContext = SecureAreaTreeContextTypes.none;

            // The id is read once, so every chart and request below targets the same area even if
            // the selection changes while the requests run.
            int selectedAreaID = this.secureAreasView.SelectedAreaId;

            // The selected id has to be present in the cache, because the area's Size and Files
            // are read directly from the result.
            WebSpace selectedArea = Globals.MyWebspaceCache.GetWebspaceByID(selectedAreaID);

            //---
            // Display limits bar
            //---
            this.secureAreasView.AreaDiskSpaceUsed = string.Format("{0:N} MB", selectedArea.Size / 1024);
            // Size is divided by 1024 for the MB figure above. The file count uses group
            // separators, so 12345 is shown as 12,345 in an English culture.
            this.secureAreasView.AreaNoFiles = selectedArea.Files.ToString("N0");

            //---
            // Space usage chart
            //---
            RenderAreaSpaceUsageChart(selectedArea);

            //---
            // Frequency of access chart
            //---
            RenderAreaLoginFrequencyChart(selectedAreaID);
            
            //---
            // Recent logins table
            //---
            RenderAreaLoginsDashboardTable(selectedAreaID, this.secureAreasView.AreaDashboardTableLogins.RowsToDisplay);

            //---
            // Recent files table
            //---
            RenderAreaFilesDashboardTable(selectedAreaID, this.secureAreasView.AreaDashboardTableFiles.RowsToDisplay);

            //---
            // Recent banklink usage table
            //---
            RenderAreaBankLinkDashboardTable(selectedAreaID, this.secureAreasView.AreaDashboardTableBanklink.RowsToDisplay);            

            // When the workers were started from a UI thread, BackgroundWorker posts their
            // completion events through its synchronization context, so they run after this method
            // returns. By then the context reads securearea, and their checks pass as long as the
            // selection has not changed.
            this.secureAreasView.SecureAreaTreeContext = SecureAreaTreeContextTypes.securearea;

            this.secureAreasView.HideBusy();
        }        

        //---
        // Render Dashboard
        //---
        /// <summary>
        /// Show a pie chart of the disk space used by the different web spaces
        /// </summary>
        private void RenderSpaceUsageChart() {
            // Clearing first lets this method run again without old points building up on the
            // chart.
            this.secureAreasView.SpaceUsageChart.ClearData();

            double totalAllocatedSpace = Globals.MyWebspaceCache.DiskSpacePlanned;
            double totalUsedSpace = Globals.MyWebspaceCache.TotalDiskSpaceUsed;
            // Free space is planned space minus used space. A negative value means the plan is
            // exceeded; that case is reported as a warning at the end instead of being charted.
            double totalSpaceForWebspaces = totalAllocatedSpace - totalUsedSpace;

            //---
            // Add data points for areas: ordered by size in descending order
            // Select the 5 with the most size, and group the remaining ones together
            double otherAreaSizes = 0;
            // count tracks each area's position in size-descending order, so only the first five
            // areas get their own slice.
            int count = 0;
            
            // Ordering by Size descending puts the largest areas first. LINQ's orderby is a stable
            // sort, so areas of equal size keep their cache order.
            var areas = from a in Globals.MyWebspaceCache.WebSpaces orderby a.Size descending select a;            
            foreach(WebSpace webSpace in areas) {
                // Each area's Size is divided by 1024 so that it is charted in the same MB units
                // the labels use for the totals.
                double wsSize = webSpace.Size / 1024;
                
                if (count < 5) {
                    this.secureAreasView.SpaceUsageChart.AddDataPoint(webSpace.Name, wsSize);
                } else {
                    // Example: with seven areas, the sixth and seventh are added together here
                    // into one slice.
                    otherAreaSizes += wsSize;
                }

                // Every area is subtracted, whether it is in the top five or not, so after the
                // loop totalUsedSpace holds only the space outside all areas. Example: 600 used
                // with areas of 200 and 150 leaves 250 for the web site.
                totalUsedSpace -= wsSize;
                count++;
            }

            // The grouped slice appears only when at least one area past the fifth has a positive
            // size. With five or fewer areas it never appears.
            if (otherAreaSizes > 0) {
                this.secureAreasView.SpaceUsageChart.AddDataPoint("Other Areas", otherAreaSizes);
            }

            //---
            // Add data point for the totalUsedSpace - used by the web site outside the areas
            //---
            this.secureAreasView.SpaceUsageChart.AddDataPoint("Web Site", totalUsedSpace);
            
            //---
            // Add data point for remaining Space
            //---
            if (totalSpaceForWebspaces >= 0) {
                // Example: with 1000 planned and 600 used, this slice is 400, and any warning from
                // an earlier render is cleared.
                this.secureAreasView.SpaceUsageChart.AddDataPoint("Free Space", totalSpaceForWebspaces);
                this.secureAreasView.SpaceUsageChart.SetWarning(string.Empty);
            } else {
                // Example: 500 planned and 600 used gives -100, so the text shows 100.00 MB over
                // and 20% (100 / 500) of the plan. No free-space slice is added in this case.
                this.secureAreasView.SpaceUsageChart.SetWarning(string.Format("Usage Limit Exceeded: {0:N} MB ({1:P})", -totalSpaceForWebspaces, -totalSpaceForWebspaces / Globals.MyWebspaceCache.DiskSpacePlanned));
            }
        }        

        /// <summary>
        /// Show a pie chart of the nos of logins to different web spaces
        /// </summary>
        private void RenderAreaUsageChart() {
            // Uses the same top-five scheme as the space chart, but ranked by login count, and it
            // adds no web-site or free-space slice.
            this.secureAreasView.AreaUsageChart.ClearData();

            //---
            // Add data points for areas: ordered by logins in descending order
            // Select the 5 with the most logins, and group the remaining ones together
            double otherAreaLogins = 0;
            int count = 0;
            
            // Highest login counts come first. Equal counts keep their cache order because the
            // sort is stable.
            var areas = from a in Globals.MyWebspaceCache.WebSpaces orderby a.Logins descending select a;            
            foreach(WebSpace webSpace in areas) {                
                if (count < 5) {
                    this.secureAreasView.AreaUsageChart.AddDataPoint(webSpace.Name, webSpace.Logins);
                } else {
                    otherAreaLogins += webSpace.Logins;
                }                
                count++;
            }

            // The Others slice is added only when the areas beyond the fifth have at least one
            // login between them.
            if (otherAreaLogins > 0) {
                this.secureAreasView.AreaUsageChart.AddDataPoint("Others", otherAreaLogins);
            }
        }

        /// <summary>
        /// Renders the Dashboard Table of logins with stats
        /// </summary>
        /// <param name="rowCount"></param>
        private void RenderLoginsDashboardTable(int rowCount) {
            // The table is emptied and marked busy before the request, so stale rows are not shown
            // while it runs.
            this.secureAreasView.DashboardTableLogins.ClearData();
            this.secureAreasView.DashboardTableLogins.ShowBusy();

            // Writing the count back keeps the table's setting in step when this method is called
            // from a RowCountChanged handler.
            this.secureAreasView.DashboardTableLogins.RowsToDisplay = rowCount;
             
            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderLoginsDashboardTableAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderLoginsDashboardTableComplete);
            // The row count is passed as the worker argument and is unboxed to an int in the
            // DoWork handler.
            worker.RunWorkerAsync(rowCount);
        }

        private void RenderLoginsDashboardTableAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            // Runs on a worker thread and touches only the service and the worker argument, never
            // the view. Any exception thrown here arrives as e.Error in the completion handler.
            e.Result = SCMServiceFactory.WebService.GetRecentLogins(Globals.WSSettings, (int)e.Argument);
        }

        private void RenderLoginsDashboardTableComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            // On error the user sees the full exception text and the table stays empty. Busy is
            // hidden in either case.
            if (e.Error == null) {
                DataSet dashboardLoginData = (DataSet)e.Result;

                // The service must return a table named logins with web_space_name, xuser, id and
                // LoginDateTime columns. The id column must hold an int and LoginDateTime a
                // DateTime, because both are cast directly.
                DataTable logins = dashboardLoginData.Tables["logins"];

                // Clearing again removes rows written by any earlier request for this table that
                // finished in the meantime, since requests are not cancelled when a new one
                // starts.
                this.secureAreasView.DashboardTableLogins.ClearData();

                // Rows keep the order the service returned. Column 0 is a 1-based rank, so the
                // third row shows 3.
                for(int i=0; i<logins.Rows.Count; i++) {
                    this.secureAreasView.DashboardTableLogins.SetLabel(i, 0, (i + 1).ToString(), autoSize: true);                    
                    // The link text reads name, two spaces, then the user in brackets. It carries
                    // the area id, so a click reaches HandleDashboardLinkClicked as a SecureArea
                    // link.
                    this.secureAreasView.DashboardTableLogins.SetLinkLabel(i, 1, string.Format("{0}  [{1}]", logins.Rows[i]["web_space_name"].ToString(), logins.Rows[i]["xuser"].ToString()), 
                        new DashboardLinkData((int)logins.Rows[i]["id"], DashboardLinkType.SecureArea));
                    // The date is shown day first, followed by the time on a 24-hour clock.
                    this.secureAreasView.DashboardTableLogins.SetLabel(i, 2, ((DateTime)logins.Rows[i]["LoginDateTime"]).ToString("dd/MM/yyyy HH:mm"));
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
            this.secureAreasView.DashboardTableLogins.HideBusy();
        }

        /// <summary>
        /// Renders the Dashboard Table of Recent Files
        /// </summary>
        /// <param name="rowCount"></param>
        private void RenderFilesDashboardTable(int rowCount) {
            // Same request pattern as the logins table, but using the files table and the
            // GetRecentFiles call.
            this.secureAreasView.DashboardTableFiles.ClearData();
            this.secureAreasView.DashboardTableFiles.ShowBusy();

            this.secureAreasView.DashboardTableFiles.RowsToDisplay = rowCount;

            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderFilesDashboardTableAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderFilesDashboardTableComplete);
            worker.RunWorkerAsync(rowCount);
        }

        private void RenderFilesDashboardTableAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            // The service is called with the settings and the row count only; the result is handed
            // back unchanged to the completion handler.
            e.Result = SCMServiceFactory.WebService.GetRecentFiles(Globals.WSSettings, (int)e.Argument);
        }

        private void RenderFilesDashboardTableComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            if (e.Error == null) {
                DataSet dashboardFilesData = (DataSet)e.Result;

                // The result must contain a table named files with web_space_name, VirtualPath,
                // ObName and DateCreated columns.
                DataTable files = dashboardFilesData.Tables["files"];
                this.secureAreasView.DashboardTableFiles.ClearData();
                for(int i=0; i<files.Rows.Count; i++) {
                    this.secureAreasView.DashboardTableFiles.SetLabel(i, 0, (i + 1).ToString(), autoSize: true);
                    // The path is the area name and VirtualPath with no separator between them,
                    // then a slash before ObName. Example: area A, path /docs and file x.pdf give
                    // A/docs/x.pdf.
                    this.secureAreasView.DashboardTableFiles.SetLabel(i, 1, string.Format("{0}{1}/{2}", files.Rows[i]["web_space_name"].ToString(), files.Rows[i]["VirtualPath"].ToString(), files.Rows[i]["ObName"].ToString()));
                    // DateCreated must hold a DateTime, because it is cast directly before
                    // formatting.
                    this.secureAreasView.DashboardTableFiles.SetLabel(i, 2, ((DateTime)files.Rows[i]["DateCreated"]).ToString("dd/MM/yyyy HH:mm"));
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
            this.secureAreasView.DashboardTableFiles.HideBusy();
        }

        /// <summary>
        /// Renders the Dashboard Table of banklink usage
        /// </summary>
        /// <param name="rowCount"></param>
        private void RenderBankLinkDashboardTable(int rowCount) {
            // Same request pattern again, for banklink usage.
            this.secureAreasView.DashboardTableBanklink.ClearData();
            this.secureAreasView.DashboardTableBanklink.ShowBusy();

            this.secureAreasView.DashboardTableBanklink.RowsToDisplay = rowCount;

            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderBankLinkDashboardTableAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderBankLinkDashboardTableComplete);
            worker.RunWorkerAsync(rowCount);
        }

        private void RenderBankLinkDashboardTableAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            // The count is unboxed from the worker argument, as in the other overall tables.
            e.Result = SCMServiceFactory.WebService.GetRecentBankLink(Globals.WSSettings, (int)e.Argument);
        }

        private void RenderBankLinkDashboardTableComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            if (e.Error == null) {
                DataSet dashboardBankLinkData = (DataSet)e.Result;
                // The result must contain a table named banklink with web_space_name, Client and
                // bkx columns.
                DataTable banklink = dashboardBankLinkData.Tables["banklink"];
                this.secureAreasView.DashboardTableBanklink.ClearData();
                for(int i=0; i<banklink.Rows.Count; i++) {
                    this.secureAreasView.DashboardTableBanklink.SetLabel(i, 0, (i + 1).ToString(), autoSize: true);
                    // Column 1 joins the area name and Client with a slash. Column 2 shows bkx
                    // converted to text.
                    this.secureAreasView.DashboardTableBanklink.SetLabel(i, 1, string.Format("{0}/{1}", banklink.Rows[i]["web_space_name"].ToString(), banklink.Rows[i]["Client"].ToString()));
                    this.secureAreasView.DashboardTableBanklink.SetLabel(i, 2, banklink.Rows[i]["bkx"].ToString());
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
            this.secureAreasView.DashboardTableBanklink.HideBusy();
        }

        #region Event Handlers

        /// <summary>
        /// Only SecureArea links are acted on. Any other link type matches no case and is ignored.
        /// </summary>
        void HandleDashboardLinkClicked(object sender, DashboardLinkData e) {
            DashboardLinkType linkType = e.LinkType;            
            switch(linkType) {
                case DashboardLinkType.SecureArea:
                    // This only changes the view's selection. Nothing is rendered here by the
                    // presenter itself.
                    this.secureAreasView.SelectedAreaId = e.LinkID;
                    break;
            }
        }

        /// <summary>
        /// Re-requests only this table, with the count the table reported. Other tables and charts
        /// are left unchanged.
        /// </summary>
        void HandleBankLinkDashboardTableRowCountChanged(object sender, DashboardTableRowCountData e) {
            RenderBankLinkDashboardTable(e.RowCount);
        }

        void HandleLoginsDashboardTableRowCountChanged(object sender, DashboardTableRowCountData e) {
            RenderLoginsDashboardTable(e.RowCount);
        }

        void HandleFilesDashboardTableRowCountChanged(object sender, DashboardTableRowCountData e) {
            RenderFilesDashboardTable(e.RowCount);
        }

        #endregion

        #region Rendering for Area Dashboard

        /// <summary>
        /// Show a pie chart of the disk space used by the selected area against the other areas
        /// </summary>
        /// <param name="selectedArea"></param>
        private void RenderAreaSpaceUsageChart(WebSpace selectedArea) {
            // Works like RenderSpaceUsageChart, but shows the selected area as one slice and adds
            // all other areas together into a second slice.
            this.secureAreasView.AreaSpaceUsageChart.ClearData();

            double totalAllocatedSpace = Globals.MyWebspaceCache.DiskSpacePlanned;
            double totalUsedSpace = Globals.MyWebspaceCache.TotalDiskSpaceUsed;
            double totalSpaceForWebspaces = totalAllocatedSpace - totalUsedSpace;

            //---
            // Add data point for the selected Area
            double selectedAreaSize = selectedArea.Size / 1024;
            // The selected area's slice is always added, even when its size is zero.
            this.secureAreasView.AreaSpaceUsageChart.AddDataPoint(selectedArea.Name, selectedAreaSize);

            //---
            // Group the sizes of all the other areas together
            double otherAreaSizes = 0;            

            foreach (WebSpace webSpace in Globals.MyWebspaceCache.WebSpaces) {
                double wsSize = webSpace.Size / 1024;
                // Areas are matched by ID. The selected area is left out of Others, but like every
                // area it is still subtracted from totalUsedSpace below.
                if (webSpace.ID != selectedArea.ID) {
                    otherAreaSizes += wsSize;
                }
                // Example: 600 used, a selected area of 200 and other areas totalling 150 give
                // slices of 200, 150 and 250 for the web site.
                totalUsedSpace -= wsSize;
            }

            // Others is skipped when the selected area is the only area with a positive size.
            if (otherAreaSizes > 0) {
                this.secureAreasView.AreaSpaceUsageChart.AddDataPoint("Others", otherAreaSizes);
            }

            //---
            // Add data point for the totalUsedSpace - used by the web site outside the areas
            //---
            this.secureAreasView.AreaSpaceUsageChart.AddDataPoint("Web Site", totalUsedSpace);

            //---
            // Add data point for remaining Space
            //---
            if (totalSpaceForWebspaces >= 0) {
                // Free space is computed over the whole plan, not per area, so this slice matches
                // the one on the overall dashboard.
                this.secureAreasView.AreaSpaceUsageChart.AddDataPoint("Free Space", totalSpaceForWebspaces);
                this.secureAreasView.AreaSpaceUsageChart.SetWarning(string.Empty);
            } else {
                // Uses the same overrun text and percentage as the overall chart, for example 20%
                // when 600 is used of 500 planned.
                this.secureAreasView.AreaSpaceUsageChart.SetWarning(string.Format("Usage Limit Exceeded: {0:N} MB ({1:P})", -totalSpaceForWebspaces, -totalSpaceForWebspaces / Globals.MyWebspaceCache.DiskSpacePlanned));
            }
        }

        /// <summary>
        /// Shows a chart of the daily logins to the area over the last 7 days
        /// </summary>
        /// <param name="areaId"></param>
        private void RenderAreaLoginFrequencyChart(int areaId) {
            // This chart has no busy indicator; it is filled only in the completion handler.
            this.secureAreasView.AreaUsageFrequencyChart.ClearData();

            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderAreaLoginFrequencyChartAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderAreaLoginFrequencyChartComplete);
            // The area id alone is the worker argument; the service decides which dates to return.
            worker.RunWorkerAsync(areaId);
        }

        private void RenderAreaLoginFrequencyChartAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            // The area id is returned together with the DataSet so the completion handler can tell
            // which area the data belongs to.
            e.Result = new object[] { e.Argument, SCMServiceFactory.WebService.GetAreaRecentLoginsByDate(Globals.WSSettings, (int)e.Argument) };
        }

        private void RenderAreaLoginFrequencyChartComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            if (e.Error == null) {
                object[] resultArray = e.Result as object[];

                // Results are drawn only if the area dashboard is still shown for the same area.
                // Otherwise, for example after another area was picked, they are dropped without
                // any message.
                if (this.secureAreasView.SecureAreaTreeContext == SecureAreaTreeContextTypes.securearea && this.secureAreasView.SelectedAreaId == (int)resultArray[0]) {
                    DataSet areaDashboardLoginData = (DataSet)resultArray[1];
                    this.secureAreasView.AreaUsageFrequencyChart.ClearData();
                    DataTable logins = areaDashboardLoginData.Tables["loginfrequency"];

                    // Counting i down from 6 to 0 walks from six days ago up to today, so the
                    // seven points run from oldest to newest.
                    for (int i = 6; i >= 0; i--) {
                        // Date removes the time of day, so each point stands for the start of its
                        // day in local time.
                        DateTime fromDateTime = DateTime.Now.Date.AddDays(-i);

                        double logInfrequency = 0;
                        // The filter embeds the date in its default string form. A day with no
                        // matching row keeps a count of 0 instead of being skipped, so there are
                        // always seven points.
                        DataRow[] resultRows = logins.Select(string.Format("logindate = '{0}'", fromDateTime));

                        if (resultRows.Length > 0) {
                            // Only the first matching row is used, and its logins value is parsed
                            // from text into a double.
                            logInfrequency = double.Parse(resultRows[0]["logins"].ToString());
                        }

                        // Labels show only the day and month, so the seven points stay short on
                        // the axis.
                        this.secureAreasView.AreaUsageFrequencyChart.AddDataPoint(fromDateTime.ToString("dd/MM"), logInfrequency);
                    }
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
        }

        /// <summary>
        /// Renders the Dashboard Table of logins
        /// </summary>
        /// <param name="areaId"></param>
        /// <param name="rowCount"></param>
        private void RenderAreaLoginsDashboardTable(int areaId, int rowCount) {
            // Same pattern as the overall logins table, but the request is scoped to one area.
            this.secureAreasView.AreaDashboardTableLogins.ClearData();
            this.secureAreasView.AreaDashboardTableLogins.ShowBusy();
            this.secureAreasView.AreaDashboardTableLogins.RowsToDisplay = rowCount;                        
            
            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderAreaLoginsDashboardTableAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderAreaLoginsDashboardTableComplete);
            // The area id and row count are packed into one int array because a worker takes a
            // single argument. The DoWork handler reads them back by position: id at 0, count at
            // 1.
            worker.RunWorkerAsync(new int[] { areaId, rowCount });            
        }

        private void RenderAreaLoginsDashboardTableAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            int[] parms = e.Argument as int[];            
            // Index 0 of the result repeats the area id for the selection check in the completion
            // handler; index 1 is the DataSet.
            e.Result = new object[] { parms[0], SCMServiceFactory.WebService.GetAreaRecentLogins(Globals.WSSettings, parms[0], parms[1]) };
        }

        private void RenderAreaLoginsDashboardTableComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            if (e.Error == null) {
                object[] resultArray = e.Result as object[];
                // The same stale-result check as the frequency chart: the context must still be
                // securearea and the selection must still be this id.
                if (this.secureAreasView.SecureAreaTreeContext == SecureAreaTreeContextTypes.securearea && this.secureAreasView.SelectedAreaId == (int)resultArray[0]) {
                    DataSet areaDashboardLoginData = (DataSet)resultArray[1];
                    DataTable logins = areaDashboardLoginData.Tables["logins"];
                    this.secureAreasView.AreaDashboardTableLogins.ClearData();
                    for (int i = 0; i < logins.Rows.Count; i++) {
                        this.secureAreasView.AreaDashboardTableLogins.SetLabel(i, 0, (i + 1).ToString(), autoSize: true);
                        // Each row shows only the user, since all rows belong to one area, and no
                        // link data is attached.
                        this.secureAreasView.AreaDashboardTableLogins.SetLabel(i, 1, logins.Rows[i]["xuser"].ToString());
                        this.secureAreasView.AreaDashboardTableLogins.SetLabel(i, 2, ((DateTime)logins.Rows[i]["LoginDateTime"]).ToString("dd/MM/yyyy HH:mm"));
                    }
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
            // Busy is hidden whether the results were drawn, dropped as stale or replaced by an
            // error message.
            this.secureAreasView.AreaDashboardTableLogins.HideBusy();
        }

        /// <summary>
        /// Renders the Dashboard Table of Recent Files
        /// </summary>
        /// <param name="areaId"></param>
        /// <param name="rowCount"></param>
        private void RenderAreaFilesDashboardTable(int areaId, int rowCount) {
            // The area files table follows the same request and stale-check pattern as the area
            // logins table.
            this.secureAreasView.AreaDashboardTableFiles.ClearData();
            this.secureAreasView.AreaDashboardTableFiles.ShowBusy();
            this.secureAreasView.AreaDashboardTableFiles.RowsToDisplay = rowCount;

            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderAreaFilesDashboardTableAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderAreaFilesDashboardTableComplete);
            worker.RunWorkerAsync(new int[] { areaId, rowCount });      
        }

        private void RenderAreaFilesDashboardTableAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            int[] parms = e.Argument as int[];
            // Index 0 again carries the area id so the completion handler can match it against the
            // current selection.
            e.Result = new object[] { parms[0], SCMServiceFactory.WebService.GetAreaRecentFiles(Globals.WSSettings, parms[0], parms[1]) };
        }

        private void RenderAreaFilesDashboardTableComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            if (e.Error == null) {
                object[] resultArray = e.Result as object[];
                if (this.secureAreasView.SecureAreaTreeContext == SecureAreaTreeContextTypes.securearea && this.secureAreasView.SelectedAreaId == (int)resultArray[0]) {
                    DataSet areaDashboardFilesData = (DataSet)resultArray[1];
                    DataTable files = areaDashboardFilesData.Tables["files"];
                    this.secureAreasView.AreaDashboardTableFiles.ClearData();
                    for (int i = 0; i < files.Rows.Count; i++) {
                        this.secureAreasView.AreaDashboardTableFiles.SetLabel(i, 0, (i + 1).ToString(), autoSize: true);
                        // The path is VirtualPath and ObName joined by a slash, without the area
                        // name used on the overall table.
                        this.secureAreasView.AreaDashboardTableFiles.SetLabel(i, 1, string.Format("{0}/{1}", files.Rows[i]["VirtualPath"].ToString(), files.Rows[i]["ObName"].ToString()));
                        this.secureAreasView.AreaDashboardTableFiles.SetLabel(i, 2, ((DateTime)files.Rows[i]["DateCreated"]).ToString("dd/MM/yyyy HH:mm"));
                    }
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
            this.secureAreasView.AreaDashboardTableFiles.HideBusy();
        }

        /// <summary>
        /// Renders the Dashboard Table of banklink usage
        /// </summary>
        /// <param name="areaId"></param>
        /// <param name="rowCount"></param>
        private void RenderAreaBankLinkDashboardTable(int areaId, int rowCount) {
            // The area banklink table follows the same pattern as the other area tables.
            this.secureAreasView.AreaDashboardTableBanklink.ClearData();
            this.secureAreasView.AreaDashboardTableBanklink.ShowBusy();
            this.secureAreasView.AreaDashboardTableBanklink.RowsToDisplay = rowCount;

            System.ComponentModel.BackgroundWorker worker = new System.ComponentModel.BackgroundWorker();
            worker.DoWork += new System.ComponentModel.DoWorkEventHandler(RenderAreaBankLinkDashboardTableAsync);
            worker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(RenderAreaBankLinkDashboardTableComplete);
            worker.RunWorkerAsync(new int[] { areaId, rowCount });                        
        }

        private void RenderAreaBankLinkDashboardTableAsync(object sender, System.ComponentModel.DoWorkEventArgs e) {
            int[] parms = e.Argument as int[];
            // GetAreaRecentBankLink receives the area id and row count read back from the packed
            // argument.
            e.Result = new object[] { parms[0], SCMServiceFactory.WebService.GetAreaRecentBankLink(Globals.WSSettings, parms[0], parms[1]) };
        }

        private void RenderAreaBankLinkDashboardTableComplete(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e) {
            if (e.Error == null) {
                object[] resultArray = e.Result as object[];
                if (this.secureAreasView.SecureAreaTreeContext == SecureAreaTreeContextTypes.securearea && this.secureAreasView.SelectedAreaId == (int)resultArray[0]) {
                    DataSet areaDashboardBanklinkData = (DataSet)resultArray[1];
                    DataTable banklink = areaDashboardBanklinkData.Tables["banklink"];
                    this.secureAreasView.AreaDashboardTableBanklink.ClearData();
                    for (int i = 0; i < banklink.Rows.Count; i++) {
                        this.secureAreasView.AreaDashboardTableBanklink.SetLabel(i, 0, (i + 1).ToString(), autoSize: true);
                        // Shows only Client, since all rows belong to the selected area, and bkx
                        // converted to text.
                        this.secureAreasView.AreaDashboardTableBanklink.SetLabel(i, 1, banklink.Rows[i]["Client"].ToString());
                        this.secureAreasView.AreaDashboardTableBanklink.SetLabel(i, 2, banklink.Rows[i]["bkx"].ToString());
                    }
                }
            } else {
                this.secureAreasView.ShowUserMessage(System.Diagnostics.TraceLevel.Error, e.Error.ToString());
            }
            this.secureAreasView.AreaDashboardTableBanklink.HideBusy();
        }
        #endregion

        #region Event Handlers for Area Dashboard

        /// <summary>
        /// Uses the view's current selection, not the id of the last render, so a row count change
        /// fetches data for whichever area is selected now.
        /// </summary>
        void HandleAreaBankLinkDashboardTableRowCountChanged(object sender, DashboardTableRowCountData e) {
            RenderAreaBankLinkDashboardTable(this.secureAreasView.SelectedAreaId, e.RowCount);
        }

        /// <summary>
        /// Refreshes only the area logins table, for the current selection and the newly reported
        /// count.
        /// </summary>
        void HandleAreaLoginsDashboardTableRowCountChanged(object sender, DashboardTableRowCountData e) {
            RenderAreaLoginsDashboardTable(this.secureAreasView.SelectedAreaId, e.RowCount);
        }

        /// <summary>
        /// Refreshes only the area files table, in the same way.
        /// </summary>
        void HandleAreaFilesDashboardTableRowCountChanged(object sender, DashboardTableRowCountData e) {
            RenderAreaFilesDashboardTable(this.secureAreasView.SelectedAreaId, e.RowCount);
        }

        #endregion

        /// <summary>
        /// Helper class to keep track of selected area being rendered and data
        /// </summary>
        private class RecentAreaActivity {
            /// <summary>
            /// Holds an area id together with a DataSet of its data. Both properties stay publicly
            /// settable after construction.
            /// </summary>
            public RecentAreaActivity(int areaID, DataSet areaData) {
                this.SelectedAreaID = areaID;
                this.SelectedAreaData = areaData;
            }

            public int SelectedAreaID { get; set; }
            public DataSet SelectedAreaData { get; set; }
        }
    }
}
