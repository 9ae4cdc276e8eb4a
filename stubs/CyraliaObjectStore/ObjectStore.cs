// Stand-in for the accounting product's object store library (outside code that can't be had
// here): a record's key field, and the query (filters, sorts, maximum rows) a persistent
// collection runs when it is enumerated. Only the members the Cyralia adapter calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using Sage.Common.Data;

[assembly: InternalsVisibleTo("Sage.Accounting.Financials")]

namespace Sage.Common.DataAccess
{
    /// <summary>Owner of a child business object.</summary>
    public interface IParent
    {
    }
}

namespace Sage.ObjectStore
{
    /// <summary>One field of a record.</summary>
    public class Field
    {
        private readonly object _value;

        public Field(object value)
        {
            _value = value;
        }

        public long GetInt64()
        {
            return Convert.ToInt64(_value);
        }
    }

    public enum AllowPagingType
    {
        None = 0,
        Paged = 1,
    }

    /// <summary>A condition on one property of the records.</summary>
    public class Filter
    {
        public Filter(string name, object value)
        {
            Name = name;
            Value = value;
            FilterOperator = FilterOperator.Equal;
        }

        public string Name { get; set; }

        public object Value { get; set; }

        public FilterOperator FilterOperator { get; set; }

        internal bool Matches(object item)
        {
            object field = item.GetType().GetProperty(Name).GetValue(item, null);
            int compare = Comparer.Default.Compare(field, Convert.ChangeType(Value, field.GetType()));
            switch (FilterOperator)
            {
                case FilterOperator.NotEqual: return compare != 0;
                case FilterOperator.LessThan: return compare < 0;
                case FilterOperator.LessThanOrEqual: return compare <= 0;
                case FilterOperator.GreaterThan: return compare > 0;
                case FilterOperator.GreaterThanOrEqual: return compare >= 0;
                default: return compare == 0;
            }
        }
    }

    /// <summary>Filters that must all hold.</summary>
    public class Filters : IEnumerable
    {
        private readonly List<Filter> _filters = new List<Filter>();

        public void Add(Filter filter)
        {
            _filters.Add(filter);
        }

        public IEnumerator GetEnumerator()
        {
            return _filters.GetEnumerator();
        }
    }

    /// <summary>Orders the records by one property.</summary>
    public class Sort
    {
        private readonly string _name;
        private readonly bool _ascending;

        public Sort(string name, bool ascending)
        {
            _name = name;
            _ascending = ascending;
        }

        internal IOrderedEnumerable<object> Apply(IEnumerable<object> items, bool first)
        {
            Func<object, object> key = item => item.GetType().GetProperty(_name).GetValue(item, null);
            IOrderedEnumerable<object> ordered = items as IOrderedEnumerable<object>;
            if (first)
            {
                return _ascending ? items.OrderBy(key) : items.OrderByDescending(key);
            }
            return _ascending ? ordered.ThenBy(key) : ordered.ThenByDescending(key);
        }
    }

    public class Sorts
    {
        internal readonly List<Sort> Items = new List<Sort>();

        public void Add(Sort sort)
        {
            Items.Add(sort);
        }
    }

    /// <summary>The query of a persistent collection.</summary>
    public class Query
    {
        public Query()
        {
            Filters = new Filters();
            Sorts = new Sorts();
        }

        public Filters Filters { get; private set; }

        public Sorts Sorts { get; private set; }

        /// <summary>The most rows a paged query returns.</summary>
        public int Max { get; set; }

        public AllowPagingType AllowPaging { get; set; }

        /// <summary>Gives the records that pass the filters, in the order of the sorts, at most
        /// Max of them when paging is allowed.</summary>
        internal IList Run(IEnumerable records)
        {
            IEnumerable<object> rows = records.Cast<object>().Where(r => Filters.Cast<Filter>().All(f => f.Matches(r)));
            for (int i = 0; i < Sorts.Items.Count; i++)
            {
                rows = Sorts.Items[i].Apply(rows, i == 0);
            }
            if (AllowPaging == AllowPagingType.Paged && Max > 0)
            {
                rows = rows.Take(Max);
            }
            return rows.ToList();
        }
    }
}
