/*
 * Abstracts a tree control through string node keys: nodes are added under a parent key, then
 * selected, edited, checked, given icons, expanded or removed by key. Selection and check changes
 * come back as events carrying TreeviewNodeData.
 */
using Obdeno.SCMClient.Data.entities;

using System;
using System.Collections.Generic;

namespace Obdeno.SCMClient.Data.views
{
    public interface ITreeView
    {
        event EventHandler<TreeviewNodeData> NodeSelected;

        event EventHandler<TreeviewNodeData> CheckChanged;

        TreeNodeSummary SelectedNodeSummary { get; }

        string SelectedNodeKey { get; }

		void SelectNode(string nodeKey);

		void ClearNodes();

        void AddNode(string parentKey, string key, string nodeText, Object context);

        /// <summary>
        /// Same as the four-argument overload, but also sets the node's icon from TreeIcons.
        /// </summary>
        void AddNode(string parentKey, string key, string nodeText, Object context, TreeIcons iconIndex);

        void EditNode(string key);

        void RemoveNode(string key);

        void ExpandNode(string key);

        void SetNodeIcon(string key, TreeIcons icon);
       
        void ShowNodeEnabled(string key, bool enabled);

        IList<TreeNodeSummary> GetNodesSummary();

        IList<TreeNodeSummary> GetCheckedNodesSummary();

        void SetNodeChecked(string key, Boolean isChecked);
    }
}
