/*
 * Models one drive or directory in a folder-picker tree that loads lazily. Each new node holds one
 * shared placeholder child, and the first time IsExpanded becomes true that placeholder is swapped
 * for the visible subdirectories read from disk. Children carry their parent's watcher, so
 * selecting any node reports it to one watcher.
 */
using System;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using Microsoft.Practices.Prism.Mvvm;

namespace InstallerUI.Extensions
{
    /// <summary>
    /// A node of the folder tree: a drive or a directory. Its subdirectories are read when it is
    /// first expanded; until then it holds one empty placeholder so the tree shows it can expand.
    /// Selecting it tells the watcher.
    /// </summary>
    public class SelectableDirectory : BindableBase
    {
        /// <summary>
        /// Every node shares this one instance, and Contains looks for this exact object to tell an
        /// unread node from a read one.
        /// </summary>
        private static readonly SelectableDirectory Placeholder = new SelectableDirectory();

        private readonly ISelectableDirectoryWatcher _watcher;
        private readonly ObservableCollection<SelectableDirectory> _children = new ObservableCollection<SelectableDirectory>();
        private bool _isExpanded;
        private bool _isSelected;

        private SelectableDirectory()
        {
        }

        public SelectableDirectory(DriveInfo drive, ISelectableDirectoryWatcher watcher)
            : this(drive.RootDirectory.FullName, drive.Name, watcher)
        {
        }

        public SelectableDirectory(DirectoryInfo directory, ISelectableDirectoryWatcher watcher)
            : this(directory.FullName, directory.Name, watcher)
        {
        }

        private SelectableDirectory(string path, string name, ISelectableDirectoryWatcher watcher)
        {
            Path = path;
            Name = name;
            _watcher = watcher;
            _children.Add(Placeholder);
        }

        public string Path { get; private set; }

        public string Name { get; private set; }

        public ObservableCollection<SelectableDirectory> Children
        {
            get { return _children; }
        }

        public bool IsExpanded
        {
            get { return _isExpanded; }
            set
            {
                // SetProperty is true only on a change, and the placeholder is gone after the
                // first load, so collapsing and expanding again keeps the list already read.
                if (SetProperty(ref _isExpanded, value, "IsExpanded") && value && _children.Contains(Placeholder))
                {
                    LoadChildren();
                }
            }
        }

        public bool IsSelected
        {
            get { return _isSelected; }
            set
            {
                // Only becoming selected is reported; deselecting leaves the watcher's value as it
                // was.
                if (SetProperty(ref _isSelected, value, "IsSelected") && value)
                {
                    _watcher.SelectedDirectory = this;
                }
            }
        }

        /// <summary>
        /// Makes "New folder" (or "New folder (2)" and so on when taken) in this directory, and
        /// expands this node and selects the new one.
        /// </summary>
        public void CreateFolder()
        {
            // Expanding first reads the existing folders; expanding after creation would read the
            // new folder from disk and then add it a second time below.
            IsExpanded = true;
            string name = Resources.Resource1.new_folder_name;
            // Names are tried against the disk, not the loaded list. If the base name is taken, i
            // = 2 adds " (2)", and if that exists too, i = 3 adds " (3)".
            for (int i = 2; Directory.Exists(System.IO.Path.Combine(Path, name)); i++)
            {
                name = string.Format("{0} ({1})", Resources.Resource1.new_folder_name, i);
            }

            var child = new SelectableDirectory(Directory.CreateDirectory(System.IO.Path.Combine(Path, name)), _watcher);
            _children.Add(child);
            child.IsSelected = true;
        }

        private void LoadChildren()
        {
            // This drops the placeholder. If reading fails below, the node keeps no children and
            // is never read again.
            _children.Clear();
            try
            {
                // Hidden and system folders are left out, and the rest sort by name ignoring case,
                // so "apps" comes before "Backup".
                foreach (var directory in new DirectoryInfo(Path).GetDirectories().Where(d => (d.Attributes & (FileAttributes.Hidden | FileAttributes.System)) == 0).OrderBy(d => d.Name, StringComparer.OrdinalIgnoreCase))
                {
                    _children.Add(new SelectableDirectory(directory, _watcher));
                }
            }
            catch (UnauthorizedAccessException)
            {
            }
            catch (IOException)
            {
            }
        }
    }
}
