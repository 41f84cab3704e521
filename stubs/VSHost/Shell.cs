// Stand-in for Visual Studio: the registry of open document windows (editors and designers).
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace VSHost
{
    /// <summary>
    /// Editor and designer windows register here; the DTE's Windows, Documents, ActiveWindow and
    /// ActiveDocument, the project items' IsOpen and Document, and the main window's tabs read it.
    /// </summary>
    public static class Shell
    {
        public static EnvDTE.DTE Dte { get; set; }
        public static readonly List<EnvDTE.Window> DocumentWindows = new List<EnvDTE.Window>();
        public static EnvDTE.Window ActiveDocumentWindow { get; private set; }

        /// <summary>Raised with the window, the control that shows it and its caption.</summary>
        public static event Action<EnvDTE.Window, Control, string> WindowAdded;
        public static event Action<EnvDTE.Window> WindowRemoved;
        /// <summary>Raised with the window that got the focus and the one that lost it.</summary>
        public static event Action<EnvDTE.Window, EnvDTE.Window> WindowActivated;

        public static void AddWindow(EnvDTE.Window window, Control view, string caption)
        {
            DocumentWindows.Add(window);
            WindowAdded?.Invoke(window, view, caption);
            ActivateWindow(window);
        }

        public static void ActivateWindow(EnvDTE.Window window)
        {
            var lost = ActiveDocumentWindow;
            ActiveDocumentWindow = window;
            if (lost != window) WindowActivated?.Invoke(window, lost);
        }

        public static void RemoveWindow(EnvDTE.Window window)
        {
            if (!DocumentWindows.Remove(window)) return;
            if (ActiveDocumentWindow == window)
                ActiveDocumentWindow = DocumentWindows.Count > 0 ? DocumentWindows[DocumentWindows.Count - 1] : null;
            WindowRemoved?.Invoke(window);
        }
    }
}
