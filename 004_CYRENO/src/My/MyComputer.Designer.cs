using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;


namespace My
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	[GeneratedCode("MyTemplate", "8.0.0.0")]
	internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
	{
		/// <summary>
		/// MyComputer类的构造函数。
		/// </summary>
		[DebuggerHidden]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public MyComputer()
			: base()
		{
		}
	}
}
