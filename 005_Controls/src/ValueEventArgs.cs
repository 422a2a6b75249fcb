/*
 * Event data that pairs a PropertySpec with a value; SetValue lets a handler overwrite the value
 * on the shared instance.
 */
using System;

public sealed class ValueEventArgs : System.EventArgs
{
	PropertySpec source;
	object value;
	public ValueEventArgs(PropertySpec source, object value) {this.source = source; this.value = value;}
	public PropertySpec GetSource() {return source;}
	public object GetValue() {return value;}
	public void SetValue(object value) {this.value = value;}
}
