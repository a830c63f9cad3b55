// Stand-in for Autodesk Inventor's API (not the real one): events, their arguments, transactions and the progress bar.
// The host raises the events through the Raise methods, as Inventor does on a user's action.
using System.Collections;
using System.Collections.Generic;

namespace Inventor
{
	/// <summary>
	/// Events reach handlers only when the host calls a Raise method, and Transaction and
	/// ProgressBar keep no state. Abort undoes nothing here, unlike Inventor, where it rolls back
	/// the transaction's changes.
	/// </summary>
	public enum EventTimingEnum { kBefore = 18689, kAfter = 18690 }
	public enum HandlingCodeEnum { kEventNotHandled = 20481, kEventHandled = 20482, kEventCanceled = 20483 }
	public enum CommandTypesEnum { kShapeEditCmdType = 1, kNonShapeEditCmdType = 8 }
	public enum SelectionDeviceEnum { kGraphicsWindowSelection = 31745 }
	public enum MouseButtonEnum { kLeftMouseButton = 1 }
	public enum ShiftStateEnum { kShiftStateNone = 0, kCtrlDown = 2 }

	public class NameValueMap
	{
		private readonly Dictionary<string, object> values = new Dictionary<string, object>();

		public object this[string Name] { get { return values[Name]; } }

		public void Add(string Name, object Value) { values.Add(Name, Value); }
	}

	public class ObjectsEnumerator : IEnumerable
	{
		private readonly object[] objects;

		public ObjectsEnumerator(params object[] objects) { this.objects = objects; }

		public IEnumerator GetEnumerator() { return objects.GetEnumerator(); }
	}

	public delegate void DocumentEventsSink_OnCloseEventHandler(EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode);
	public delegate void ApplicationEventsSink_OnDocumentChangeEventHandler(_Document DocumentObject, EventTimingEnum BeforeOrAfter, CommandTypesEnum ReasonsForChange, NameValueMap Context, out HandlingCodeEnum HandlingCode);
	public delegate void UserInputEventsSink_OnDoubleClickEventHandler(ObjectsEnumerator SelectedEntities, SelectionDeviceEnum SelectionDevice, MouseButtonEnum Button, ShiftStateEnum ShiftKeys, Point ModelPosition, Point2d ViewPosition, View View, NameValueMap AdditionalInfo, out HandlingCodeEnum HandlingCode);
	public delegate void ButtonDefinitionSink_OnExecuteEventHandler(NameValueMap Context);

	public class DocumentEvents
	{
		public event DocumentEventsSink_OnCloseEventHandler OnClose;

		internal void RaiseOnClose(EventTimingEnum BeforeOrAfter)
		{
			HandlingCodeEnum code = HandlingCodeEnum.kEventNotHandled;
			if (OnClose != null)
				OnClose(BeforeOrAfter, new NameValueMap(), out code);
		}
	}

	public class ApplicationEvents
	{
		public event ApplicationEventsSink_OnDocumentChangeEventHandler OnDocumentChange;

		public HandlingCodeEnum RaiseOnDocumentChange(_Document DocumentObject, EventTimingEnum BeforeOrAfter, CommandTypesEnum ReasonsForChange, NameValueMap Context)
		{
			HandlingCodeEnum code = HandlingCodeEnum.kEventNotHandled;
			if (OnDocumentChange != null)
				OnDocumentChange(DocumentObject, BeforeOrAfter, ReasonsForChange, Context, out code);
			return code;
		}
	}

	public class UserInputEvents
	{
		public event UserInputEventsSink_OnDoubleClickEventHandler OnDoubleClick;

		public HandlingCodeEnum RaiseOnDoubleClick(ObjectsEnumerator SelectedEntities, ShiftStateEnum ShiftKeys, View View)
		{
			HandlingCodeEnum code = HandlingCodeEnum.kEventNotHandled;
			if (OnDoubleClick != null)
				OnDoubleClick(SelectedEntities, SelectionDeviceEnum.kGraphicsWindowSelection, MouseButtonEnum.kLeftMouseButton, ShiftKeys, null, null, View, new NameValueMap(), out code);
			return code;
		}
	}

	/// <summary>
	/// Nothing is undone here: a transaction only marks its start and end.
	/// </summary>
	public class TransactionManager
	{
		public Transaction StartTransaction(_Document Document, string DisplayName) { return new Transaction(); }
	}

	public class Transaction
	{
		public void End() { }
		public void Abort() { }
	}

	public class ProgressBar
	{
		public string Message { get; set; }
		public void UpdateProgress() { }
		public void Close() { }
	}
}
