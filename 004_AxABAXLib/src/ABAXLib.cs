using System;

namespace ABAXLib {
	// The control's event interface: each call carries the message, the sound number and the
	// seconds left.
	public interface _DABAXEvents {
		void PlayDone(Int32 message, Int16 wParam, Int32 lParam);
		void PlayFadeCompleted(Int32 message, Int16 wParam, Int32 lParam);
		void PlayTimeRemaining(Int32 message, Int16 wParam, Int32 lParam);
	}
}
