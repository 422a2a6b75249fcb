using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

/// <summary>
/// One row of a PropertyBag: the name the grid shows, its value type, category, description and
/// default value, optionally the editor and converter types, and the extra attributes set on it
/// (ReadOnlyAttribute.Yes makes the row read-only; null means none).
/// </summary>
public sealed class PropertySpec
{
	string name;
	Type type;
	string category;
	string description;
	object defaultValue;
	Type editor;
	Type converter;
	Attribute[] attributes;
	public PropertySpec(string name, Type type, string category, string description, object defaultValue)
	{
		this.name = name; this.type = type; this.category = category; this.description = description; this.defaultValue = defaultValue;
	}
	public PropertySpec(string name, Type type, string category, string description, object defaultValue, Type editor, Type converter)
		: this(name, type, category, description, defaultValue)
	{
		this.editor = editor; this.converter = converter;
	}
	public string GetName() {return name;}
	public Type GetValueType() {return type;}
	public string GetCategory() {return category;}
	public string GetDescription() {return description;}
	public object GetDefaultValue() {return defaultValue;}
	public Type GetEditor() {return editor;}
	public Type GetConverter() {return converter;}
	public Attribute[] GetAttributes() {return attributes;}
	public void SetAttributes(Attribute[] value) {attributes = value;}
}

/// <summary>
/// The specs of a bag in the order they were added; the grid shows them in that order within
/// each category.
/// </summary>
public sealed class PropertySpecCollection
{
	List<PropertySpec> items = new List<PropertySpec>();
	public int Count { get { return items.Count; } }
	public void Add(PropertySpec spec) {items.Add(spec);}
	public void Clear() {items.Clear();}
	public PropertySpec ItemAt(int index) {return items[index];}
	/// <summary>
	/// Index of the first spec with this name (ordinal comparison), or -1.
	/// </summary>
	public int IndexOf(string name)
	{
		for (int i = 0; i < items.Count; i++)
			if (items[i].GetName() == name) return i;
		return -1;
	}
}

/// <summary>
/// A set of named values that a PropertyGrid edits as if they were properties of one object. The
/// values are kept in the bag by spec name; a name that was never set reads as null.
/// </summary>
public class PropertyBag : ICustomTypeDescriptor
{
	PropertySpecCollection properties = new PropertySpecCollection();
	Hashtable values = new Hashtable();

	public PropertySpecCollection GetProperties() {return properties;}
	public PropertySpecCollection Properties() {return properties;}
	public object GetValue(string name) {return values[name];}
	public object Get(string name) {return GetValue(name);}
	public object vk(string name) {return GetValue(name);}
	public void SetValue(string name, object value) {values[name] = value;}
	public void Set(string name, object value) {SetValue(name, value);}

	/// <summary>
	/// Reads and writes one spec's value in its bag for the grid.
	/// </summary>
	sealed class SpecDescriptor : PropertyDescriptor
	{
		PropertyBag bag;
		PropertySpec spec;
		public SpecDescriptor(PropertyBag bag, PropertySpec spec, Attribute[] attributes) : base(spec.GetName(), attributes)
		{
			this.bag = bag; this.spec = spec;
		}
		public override Type ComponentType { get { return bag.GetType(); } }
		public override Type PropertyType { get { return spec.GetValueType(); } }
		public override bool IsReadOnly { get { return Attributes.Contains(ReadOnlyAttribute.Yes); } }
		public override bool CanResetValue(object component) {return spec.GetDefaultValue() != null && !spec.GetDefaultValue().Equals(GetValue(component));}
		public override void ResetValue(object component) {SetValue(component, spec.GetDefaultValue());}
		public override bool ShouldSerializeValue(object component) {return CanResetValue(component);}
		public override object GetValue(object component) {return bag.GetValue(spec.GetName());}
		public override void SetValue(object component, object value) {bag.SetValue(spec.GetName(), value); OnValueChanged(component, EventArgs.Empty);}
	}

	PropertyDescriptorCollection Describe()
	{
		PropertyDescriptor[] list = new PropertyDescriptor[properties.Count];
		for (int i = 0; i < properties.Count; i++)
		{
			PropertySpec spec = properties.ItemAt(i);
			ArrayList attrs = new ArrayList();
			if (spec.GetCategory() != null) attrs.Add(new CategoryAttribute(spec.GetCategory()));
			if (spec.GetDescription() != null) attrs.Add(new DescriptionAttribute(spec.GetDescription()));
			if (spec.GetEditor() != null) attrs.Add(new EditorAttribute(spec.GetEditor(), spec.GetEditor()));
			if (spec.GetConverter() != null) attrs.Add(new TypeConverterAttribute(spec.GetConverter()));
			if (spec.GetAttributes() != null) attrs.AddRange(spec.GetAttributes());
			list[i] = new SpecDescriptor(this, spec, (Attribute[])attrs.ToArray(typeof(Attribute)));
		}
		return new PropertyDescriptorCollection(list);
	}

	AttributeCollection ICustomTypeDescriptor.GetAttributes() {return TypeDescriptor.GetAttributes(this, true);}
	string ICustomTypeDescriptor.GetClassName() {return TypeDescriptor.GetClassName(this, true);}
	string ICustomTypeDescriptor.GetComponentName() {return TypeDescriptor.GetComponentName(this, true);}
	TypeConverter ICustomTypeDescriptor.GetConverter() {return TypeDescriptor.GetConverter(this, true);}
	EventDescriptor ICustomTypeDescriptor.GetDefaultEvent() {return TypeDescriptor.GetDefaultEvent(this, true);}
	PropertyDescriptor ICustomTypeDescriptor.GetDefaultProperty() {return properties.Count > 0 ? Describe()[0] : null;}
	object ICustomTypeDescriptor.GetEditor(Type editorBaseType) {return TypeDescriptor.GetEditor(this, editorBaseType, true);}
	EventDescriptorCollection ICustomTypeDescriptor.GetEvents() {return TypeDescriptor.GetEvents(this, true);}
	EventDescriptorCollection ICustomTypeDescriptor.GetEvents(Attribute[] attributes) {return TypeDescriptor.GetEvents(this, attributes, true);}
	PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties() {return Describe();}
	PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties(Attribute[] attributes) {return Describe();}
	object ICustomTypeDescriptor.GetPropertyOwner(PropertyDescriptor pd) {return this;}
}

/// <summary>
/// One entry of the image list: a bag of its settings plus a name that is unique among all
/// entries. Names (also read as UsedNames) holds the names in use.
/// </summary>
public sealed class ItemData : PropertyBag
{
	public static List<string> Names = new List<string>();
	public static List<string> UsedNames { get { return Names; } }
	string name;
	/// <summary>
	/// The new entry is named with the lowest number from 1 up that no entry uses yet.
	/// </summary>
	public ItemData()
	{
		int n = 1;
		while (Names.Contains(n.ToString())) n++;
		name = n.ToString();
	}
	public string GetName() {return name;}
	public void SetName(string value) {name = value;}
	public void OnNameChanged(string value) {name = value;}
}
