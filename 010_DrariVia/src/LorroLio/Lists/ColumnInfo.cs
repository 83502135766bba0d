/*
 * Plain data holder for a list column, with five settable properties. They are filled either by
 * the five-argument constructor or, after the empty constructor, one by one; the class has no
 * logic of its own.
 */
namespace DrariVia.LorroLio.Lists
{
   
    internal class ColumnInfo
    {
        public string Name { get; set; }
        public string FieldName { get; set; }
        public bool Visible { get; set; }
        public bool Custom { get; set; }
        public int Order { get; set; }


        public ColumnInfo() {

        }

        public ColumnInfo(string name, string fieldName, bool visible, bool custom, int order)
        {
            Name = name;
            FieldName = fieldName;
            Visible = visible;
            Custom = custom;
            Order = order;
        }
    }
}
