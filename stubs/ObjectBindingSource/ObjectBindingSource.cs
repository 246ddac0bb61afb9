// Stand-in for System.Core.ComponentModel.ObjectBindingSource (a third-party BindingSource that can bind nested
// object properties). Here it is a plain BindingSource that keeps the list of bindable properties it is given.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace System.Core.ComponentModel
{
    public class ObjectBindingSource : BindingSource
    {
        public ObjectBindingSource() { }

        public ObjectBindingSource(IContainer container) : base(container) { }

        public bool AutoCreateObjects { get; set; }

        public List<BindableProperty> BindableProperties { get; } = new List<BindableProperty>();
    }

    [Serializable]
    public class BindableProperty
    {
        public string Name { get; set; }
    }
}
