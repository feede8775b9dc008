namespace WP3メモ帳.My;

// The VB "My" calls of the form, over Microsoft.VisualBasic's own Computer class.
internal static class MyProject
{
	internal static readonly Microsoft.VisualBasic.Devices.Computer Computer = new Microsoft.VisualBasic.Devices.Computer();

	internal static class Forms
	{
		private static WP3MemoFileEdit _WP3MemoFileEdit;

		// The default instance, made again once it has been disposed.
		internal static WP3MemoFileEdit WP3MemoFileEdit
		{
			get
			{
				if (_WP3MemoFileEdit == null || _WP3MemoFileEdit.IsDisposed)
				{
					_WP3MemoFileEdit = new WP3MemoFileEdit();
				}
				return _WP3MemoFileEdit;
			}
		}
	}
}
