/*
 * Checks that ShowSettingFormFunc hands the module and tab index to the delegate in
 * ClassBridge.SettingFormShower and returns that delegate's result, and that it returns Cancel
 * once no delegate is set.
 */
using System.Windows.Forms;
using Brilavel.SmartSite.LibBridge;
using Xunit;

public class ClassBridgeTests
{
    [Fact]
    public void ShowSettingFormFuncHandsTheCallToTheRegisteredDelegate()
    {
        object seen = null;
        int page = -1;
        ClassBridge.SettingFormShower = (mod, inMap, tab) => { seen = mod; page = tab; return DialogResult.OK; };
        try
        {
            var module = new object();
            Assert.Equal(DialogResult.OK, ClassBridge.ShowSettingFormFunc(module, false, 2));
            Assert.Same(module, seen);
            Assert.Equal(2, page);
        }
        finally { ClassBridge.SettingFormShower = null; }
        // This runs after the finally has cleared the static delegate, so it checks the
        // unregistered path, with the tab argument left out.
        Assert.Equal(DialogResult.Cancel, ClassBridge.ShowSettingFormFunc(new object(), false));
    }
}
