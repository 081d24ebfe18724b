// Stand-in for the members of Microsoft.VisualBasic.Compatibility.VB6 that Project Builder calls: Format, and the
// RadioButtonArray control array. Mono does not ship that library.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>A module, so that Visual Basic callers reach its members as VB6.Format.</summary>
    [StandardModule]
    public static class Support
    {
        public static string Format(object Expression, string Style = "") => Strings.Format(Expression, Style);
    }

    /// <summary>Radio buttons addressed by index, with one CheckedChanged event for all of them.</summary>
    public class RadioButtonArray : Component, ISupportInitialize
    {
        private readonly Dictionary<short, RadioButton> m_Items = new Dictionary<short, RadioButton>();
        public event EventHandler CheckedChanged;

        public RadioButtonArray() { }
        public RadioButtonArray(IContainer Container) { Container?.Add(this); }

        public RadioButton this[short Index] => m_Items[Index];
        public void SetIndex(RadioButton o, short Index)
        {
            m_Items[Index] = o;
            o.CheckedChanged += (s, e) => CheckedChanged?.Invoke(s, e);
        }
        public short GetIndex(RadioButton o)
        {
            foreach (var kv in m_Items) if (kv.Value == o) return kv.Key;
            throw new ArgumentException("The radio button is not in this array.");
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
