/*
 * Turns the control's COM event callbacks into wrapper events. Each handler packs its three
 * arguments into an event-args object and passes it to the matching Raise method on the wrapper.
 */
using System;
using System.Runtime.InteropServices;
using ABAXLib;
using System.Windows.Forms;

namespace AxABAXLib {
	// Receives the control's _DABAXEvents calls and raises them as events on the parent wrapper.
	[ClassInterface(ClassInterfaceType.None)]
	public class AxABAXEventMulticaster : _DABAXEvents {
		/// <summary>
		/// Set only by the constructor and used by every handler, so a null parent fails at the
		/// first event.
		/// </summary>
		private AxABAX parent;
		
		public AxABAXEventMulticaster(AxABAX parent) : base() {
			this.parent = parent;
		}
		
		public virtual void PlayDone(Int32 message, Int16 wParam, Int32 lParam) {
			_DABAXEvents_PlayDoneEvent e = new _DABAXEvents_PlayDoneEvent(message, wParam, lParam);
			// The wrapper, not this multicaster, is passed as sender.
			parent.RaiseOnPlayDone(parent, e);
		}

		public virtual void PlayFadeCompleted(Int32 message, Int16 wParam, Int32 lParam) {
			_DABAXEvents_PlayFadeCompletedEvent e = new _DABAXEvents_PlayFadeCompletedEvent(message, wParam, lParam);
			parent.RaiseOnPlayFadeCompleted(parent, e);
		}

		public virtual void PlayTimeRemaining(Int32 message, Int16 wParam, Int32 lParam) {
			_DABAXEvents_PlayTimeRemainingEvent e = new _DABAXEvents_PlayTimeRemainingEvent(message, wParam, lParam);
			parent.RaiseOnPlayTimeRemaining(parent, e);
		}
	}
}
