using System.Diagnostics;
using System.ComponentModel;
using Microsoft.VisualBasic.Devices;

namespace CurrentEvents.My {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer {
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        [DebuggerHiddenAttribute()]
        public MyComputer() {
        }
    }
}
