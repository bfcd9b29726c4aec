// Stand-in for the page engine of Mono's WebBrowser control (Mono ships only an engine that drops
// every address). It renders nothing and fetches nothing: it keeps the history of the addresses it
// is sent to, goes back and forward in it, and reports each address as navigated, so the control
// raises Navigated with that address and answers Url, CanGoBack and CanGoForward. Home is
// about:blank.
using System;
using System.Collections.Generic;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
	public class WebBrowser : IWebBrowser, INavigation
	{
		private readonly List<string> history = new List<string>();
		private int current = -1;

		public bool Load(IntPtr handle, int width, int height) { return true; }
		public void Shutdown() { }
		public void FocusIn(FocusOption focus) { }
		public void FocusOut() { }
		public void Activate() { }
		public void Deactivate() { }
		public void Resize(int width, int height) { }
		public void Render(byte[] data) { }
		public void Render(string html) { }
		public void Render(string html, string uri, string contentType) { }
		public void ExecuteScript(string script) { }

		public bool Initialized { get { return true; } }
		public IWindow Window { get { return null; } }
		public IDocument Document { get { return null; } }
		public bool Offline { get; set; }
		public INavigation Navigation { get { return this; } }

		public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown, MouseEnter, MouseLeave, MouseMove, MouseUp;
		public event EventHandler Focus;
		public event CreateNewWindowEventHandler CreateNewWindow;
		public event AlertEventHandler Alert;
		public event LoadStartedEventHandler LoadStarted;
		public event LoadCommitedEventHandler LoadCommited;
		public event ProgressChangedEventHandler ProgressChanged;
		public event LoadFinishedEventHandler LoadFinished;
		public event StatusChangedEventHandler StatusChanged;
		public event SecurityChangedEventHandler SecurityChanged;
		public event ContextMenuEventHandler ContextMenuShown;
		public event NavigationRequestedEventHandler NavigationRequested;

		public bool CanGoBack { get { return current > 0; } }
		public bool CanGoForward { get { return current < history.Count - 1; } }
		public int HistoryCount { get { return history.Count; } }

		public bool Back() { return Move(current - 1); }
		public bool Forward() { return Move(current + 1); }
		public void Go(int index) { Move(current + index); }
		public void Go(int index, bool relative) { Move(relative ? current + index : index); }
		public void Home() { Go("about:blank"); }
		public void Reload() { }
		public void Reload(ReloadOption option) { }
		public void Stop() { }

		public void Go(string url) { Go(url, LoadFlags.None); }

		/// <summary>Drops the forward history, then goes to the address.</summary>
		public void Go(string url, LoadFlags flags)
		{
			history.RemoveRange(current + 1, history.Count - current - 1);
			history.Add(url);
			Move(history.Count - 1);
		}

		private bool Move(int index)
		{
			if (index < 0 || index >= history.Count) return false;
			current = index;
			if (LoadCommited != null) LoadCommited(this, new LoadCommitedEventArgs(history[index]));
			return true;
		}
	}
}
