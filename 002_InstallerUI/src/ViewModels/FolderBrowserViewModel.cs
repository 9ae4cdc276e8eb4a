/*
 * Builds a folder-picker model that lists the machine's ready fixed drives as root
 * SelectableDirectory nodes, each given this object, and tracks one selected directory. The first
 * drive starts expanded and selected. OK and Cancel both raise Closing, but Cancel clears the
 * selection first, so a caller reading SelectedFolder afterwards gets an empty string. New Folder
 * acts on whichever directory is selected at the time.
 */
using InstallerUI.Extensions;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Input;
using Microsoft.Practices.Prism.Commands;
using System.Collections.ObjectModel;
using System.Security;

namespace InstallerUI.ViewModels
{
    public class FolderBrowserViewModel : ISelectableDirectoryWatcher
    {
        private IEnumerable<SelectableDirectory> _drives;
        private SelectableDirectory _selected;
        private DelegateCommand _newFolderCommand;
        private DelegateCommand _okCommand;
        private DelegateCommand _cancelCommand;

        public FolderBrowserViewModel()
        {
            SetControlStates();
        }

        private void SetControlStates()
        {
            IEnumerable<SelectableDirectory> driveList = Enumerable.Empty<SelectableDirectory>();

            // DriveInfo.GetDrives can throw SecurityException, and in that case driveList stays
            // empty.
            try
            {
                // Only fixed drives that report IsReady are kept, so removable, network and
                // not-ready drives never appear in the tree.
                driveList = DriveInfo.GetDrives().Where(d => d.DriveType == DriveType.Fixed && d.IsReady).Select(d => new SelectableDirectory(d, this));
            }
            catch (SecurityException) { }

            _drives = new ReadOnlyCollection<SelectableDirectory>(driveList.ToArray());

            // First throws when the list is empty, so at least one ready fixed drive is required
            // here.
            _drives.First().IsExpanded = true;
            _drives.First().IsSelected = true;

            _okCommand = new DelegateCommand(() =>
            {
                RaiseClosing(EventArgs.Empty);
            });

            _cancelCommand = new DelegateCommand(() =>
            {
                _selected = null;
                RaiseClosing(EventArgs.Empty);
            });

            _newFolderCommand = new DelegateCommand(() =>
            {
                _selected.CreateFolder();
            }, () => _selected != null);
        }



        public IEnumerable<SelectableDirectory> Drives
        {
            get { return _drives; }
        }

        public SelectableDirectory SelectedDirectory
        {
            get { return _selected; }
            set
            {
                // Assigning the current item again returns early, so IsSelected is not cleared on
                // the node being reselected.
                if (_selected == value)
                {
                    return;
                }
                // Only the previous node is deselected here; the new value's own IsSelected flag
                // is left as it is.
                if (_selected != null)
                {
                    _selected.IsSelected = false;
                }

                _selected = value;
            }
        }

        /// <summary>
        /// Get the selected folder
        /// </summary>
        public string SelectedFolder
        {
            get
            {
                if (_selected != null)
                {
                    return _selected.Path;
                }
                else
                    return string.Empty;
            }
        }

        public ICommand NewFolderCommand { get { return _newFolderCommand; } }
        public ICommand OkCommand { get { return _okCommand; } }
        public ICommand CancelCommand { get { return _cancelCommand; } }

        /// <summary>
        /// Generates a closing event
        /// </summary>
        /// <param name="args">EventArgs object</param>
        public event EventHandler Closing;
        /// <summary>
        /// Closing is copied to a local before the null check, so a handler removed between the
        /// check and the call cannot cause a null invocation.
        /// </summary>
        public void RaiseClosing(EventArgs args)
        {
            var handler = Closing;
            if (handler != null)
                handler(this, args);
        }
    }
}
