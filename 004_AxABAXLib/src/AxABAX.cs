/*
 * Hosts a SoundEngine inside a Windows Forms control: each public sound method passes its
 * arguments straight to the engine and returns its result unchanged, so the engine alone decides
 * what the return codes mean. At construction the engine's three events are routed to an
 * AxABAXEventMulticaster built around this control. The three Raise methods are the internal entry
 * points for firing the control's public events with a sender and an event object. The engine
 * lives as long as the control and is disposed with it.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using ABAXEngine;

namespace AxABAXLib {
	// Wrapper of the ABAX audio control. There is no COM under Mono, so it is a plain Control
	// (OcxState is accepted and ignored) that forwards to the sound engine and raises the engine's
	// events through the event sink.
	public class AxABAX : Control, ISupportInitialize {
		/// <summary>
		/// Created before the constructor body runs, so the event hookups there can reach it; owned
		/// by this control and released in Dispose.
		/// </summary>
		private readonly SoundEngine ocx = new SoundEngine();
		private readonly AxABAXEventMulticaster eventMulticaster;

		public event _DABAXEvents_PlayDoneEventHandler PlayDone;
		public event _DABAXEvents_PlayFadeCompletedEventHandler PlayFadeCompleted;
		public event _DABAXEvents_PlayTimeRemainingEventHandler PlayTimeRemaining;

		public AxABAX() : base() {
			// The multicaster must exist before its handlers are attached below; it is given this
			// control when built.
			eventMulticaster = new AxABAXEventMulticaster(this);
			ocx.PlayDone += eventMulticaster.PlayDone;
			ocx.PlayFadeCompleted += eventMulticaster.PlayFadeCompleted;
			ocx.PlayTimeRemaining += eventMulticaster.PlayTimeRemaining;
		}

		/// <summary>
		/// Only stored and returned; nothing here reads it or passes it to the engine.
		/// </summary>
		public AxHost.State OcxState { get; set; }

		/// <summary>
		/// BeginInit and EndInit do nothing, since nothing is deferred, so designer code that wraps
		/// property setting in this pair is harmless.
		/// </summary>
		public void BeginInit() {
		}

		public void EndInit() {
		}

		public virtual bool CheckSecurity() {
			return ocx.CheckSecurity();
		}

		public virtual string RegProperties() {
			return ocx.RegProperties();
		}

		public virtual string GetDeviceDescription(int index) {
			return ocx.GetDeviceDescription(index);
		}

		public virtual bool SoundInit(int device, int outrate, int flags) {
			return ocx.SoundInit(device, outrate, flags);
		}

		public virtual int SoundKill() {
			return ocx.SoundKill();
		}

		public virtual int Play(string path, short lvol, short rvol, short pitch, short speed, string x) {
			return ocx.Play(path, lvol, rvol, pitch, speed, x);
		}

		public virtual int Discard(short soundNum) {
			return ocx.Discard(soundNum);
		}

		public virtual int PauseSound(short soundNum) {
			return ocx.PauseSound(soundNum);
		}

		public virtual int ResumeSound(short soundNum) {
			return ocx.ResumeSound(soundNum);
		}

		public virtual int SetPlayPosition(short soundNum, int position, int mode) {
			return ocx.SetPlayPosition(soundNum, position, mode);
		}

		public virtual int PlayFadeOut(short soundNum, int time, int grain) {
			return ocx.PlayFadeOut(soundNum, time, grain);
		}

		public virtual int SetFadeOut(short soundNum, short delayOutLeft, short delayOutRight, short endLVolFrac, short endRVolFrac) {
			return ocx.SetFadeOut(soundNum, delayOutLeft, delayOutRight, endLVolFrac, endRVolFrac);
		}

		public virtual int SetVolume(short soundNum, short lvol, short rvol) {
			return ocx.SetVolume(soundNum, lvol, rvol);
		}

		public virtual int SetSpeed(short soundNum, short speed) {
			return ocx.SetSpeed(soundNum, speed);
		}

		public virtual int SetPitch(short soundNum, short pitch) {
			return ocx.SetPitch(soundNum, pitch);
		}

		public virtual int GetFileLength(string path) {
			return ocx.GetFileLength(path);
		}

		public virtual string VisualTime(int seconds) {
			return ocx.VisualTime(seconds);
		}

		internal void RaiseOnPlayDone(object sender, _DABAXEvents_PlayDoneEvent e) {
			// The null-conditional call does nothing when no handler is attached, and it reads the
			// delegate once, so a handler removed between the check and the call cannot cause a
			// null call.
			PlayDone?.Invoke(sender, e);
		}

		internal void RaiseOnPlayFadeCompleted(object sender, _DABAXEvents_PlayFadeCompletedEvent e) {
			PlayFadeCompleted?.Invoke(sender, e);
		}

		internal void RaiseOnPlayTimeRemaining(object sender, _DABAXEvents_PlayTimeRemainingEvent e) {
			PlayTimeRemaining?.Invoke(sender, e);
		}

		protected override void Dispose(bool disposing) {
			// The engine is disposed only on explicit disposal; when called with disposing false
			// it is left alone.
			if (disposing)
				ocx.Dispose();
			base.Dispose(disposing);
		}
	}

	public delegate void _DABAXEvents_PlayDoneEventHandler(object sender, _DABAXEvents_PlayDoneEvent e);

	/// <summary>
	/// Each event class holds public fields that are plain copies of its constructor's three
	/// arguments.
	/// </summary>
	public class _DABAXEvents_PlayDoneEvent {
		public int message;
		public short wParam;
		public int lParam;

		public _DABAXEvents_PlayDoneEvent(int message, short wParam, int lParam) {
			this.message = message;
			this.wParam = wParam;
			this.lParam = lParam;
		}
	}

	public delegate void _DABAXEvents_PlayFadeCompletedEventHandler(object sender, _DABAXEvents_PlayFadeCompletedEvent e);

	public class _DABAXEvents_PlayFadeCompletedEvent {
		public int message;
		public short wParam;
		public int lParam;

		public _DABAXEvents_PlayFadeCompletedEvent(int message, short wParam, int lParam) {
			this.message = message;
			this.wParam = wParam;
			this.lParam = lParam;
		}
	}

	public delegate void _DABAXEvents_PlayTimeRemainingEventHandler(object sender, _DABAXEvents_PlayTimeRemainingEvent e);

	public class _DABAXEvents_PlayTimeRemainingEvent {
		public int message;
		public short wParam;
		public int lParam;

		public _DABAXEvents_PlayTimeRemainingEvent(int message, short wParam, int lParam) {
			this.message = message;
			this.wParam = wParam;
			this.lParam = lParam;
		}
	}
}
