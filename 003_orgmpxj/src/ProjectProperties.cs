/*
 * Supplies ProjectProperties with ready-made java.util.function.Function objects. Each one takes a
 * ProjectProperties instance and returns whatever a static method of the outer class returns for
 * it. Every nested class follows the same pattern: a static constructor creates one instance, a
 * static accessor returns that instance, and apply casts its object argument back to
 * ProjectProperties before forwarding it. Where compose and andThen appear, they pass this and the
 * other function to the Function interface's shared default-method helpers, so chaining follows
 * the usual Java Function contract. None of the nested classes has instance fields, so one shared
 * instance per class serves every caller.
 */
using IKVM.Attributes;
using java.util.function;

namespace org.mpxj
{
	public sealed partial class ProjectProperties : AbstractFieldContainer, TimeUnitDefaultsContainer
	{
		/// <summary>
		/// Function whose apply hands a ProjectProperties to hjs and returns its result. lbq gives
		/// access to the shared instance.
		/// </summary>
		private sealed class kx : Function
		{
			/// <summary>
			/// Has no body and no fields to set. The instance the static constructor builds with it
			/// is the one lbq hands out.
			/// </summary>
			internal kx() : base()
			{
			}
			
			/// <summary>
			/// Returns the same object on every call. C# runs the static constructor before this
			/// static method first executes, so the value read here has already been assigned.
			/// </summary>
			internal static Function lbq()
			{
				return inst;
			}
			
			/// <summary>
			/// Assigned only by this class's static constructor, so it acts as a per-class
			/// singleton.
			/// </summary>
			private static ProjectProperties.kx inst;
			
			/// <summary>
			/// Takes object because that is the Function interface signature. The cast throws
			/// InvalidCastException for any argument that is not a ProjectProperties. A null
			/// argument passes the cast and reaches hjs as null. HideFromJava keeps this member out
			/// of the Java-facing view of the type that IKVM exposes.
			/// </summary>
			[HideFromJava]
			public object apply(object properties)
			{
				return hjs((ProjectProperties)properties);
			}
			
			/// <summary>
			/// Forwards to the interface's shared compose helper with this as the receiver, so
			/// f.compose(g).apply(x) yields f.apply(g.apply(x)). g runs first, and its result must
			/// be a ProjectProperties or the cast in apply fails.
			/// </summary>
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			/// <summary>
			/// Forwards to the shared andThen helper with this as the receiver. For example,
			/// lbq().andThen(g).apply(p) first computes hjs(p), then returns g.apply of that value.
			/// </summary>
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			/// <summary>
			/// Runs once, before the first access to lbq or inst, so inst is set before any caller
			/// can read it. If it threw, every later use of the type would throw
			/// TypeInitializationException.
			/// </summary>
			static kx()
			{
				inst = new ProjectProperties.kx();
			}
		}
		
		/// <summary>
		/// Same singleton pattern as kx, but apply forwards to hjt, and lbr is the accessor.
		/// </summary>
		private sealed class ky : Function
		{
			internal ky() : base()
			{
			}
			
			internal static Function lbr()
			{
				return inst;
			}
			
			private static ProjectProperties.ky inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				// An argument of the wrong type fails here with InvalidCastException before hjt is
				// ever called.
				return hjt((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ky()
			{
				inst = new ProjectProperties.ky();
			}
		}
		
		/// <summary>
		/// Singleton Function whose apply hands the cast ProjectProperties to hju. lbs returns the
		/// instance.
		/// </summary>
		private sealed class kz : Function
		{
			internal kz() : base()
			{
			}
			
			internal static Function lbs()
			{
				return inst;
			}
			
			private static ProjectProperties.kz inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hju((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				// Example: with g mapping x to some ProjectProperties q, lbs().compose(g).apply(x)
				// evaluates g first, then hju(q).
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static kz()
			{
				inst = new ProjectProperties.kz();
			}
		}
		
		/// <summary>
		/// Wraps hjv as a Function. lbt returns the one instance created in the static constructor.
		/// </summary>
		private sealed class la : Function
		{
			internal la() : base()
			{
			}
			
			internal static Function lbt()
			{
				return inst;
			}
			
			private static ProjectProperties.la inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hjv((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			/// <summary>
			/// The instance is created on first use of the type, not when ProjectProperties itself
			/// is loaded.
			/// </summary>
			static la()
			{
				inst = new ProjectProperties.la();
			}
		}
		
		/// <summary>
		/// Wraps hjw as a Function, reached through lbu.
		/// </summary>
		private sealed class lb : Function
		{
			internal lb() : base()
			{
			}
			
			internal static Function lbu()
			{
				return inst;
			}
			
			private static ProjectProperties.lb inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				// Because the cast comes first, hjw only ever receives a ProjectProperties or
				// null.
				return hjw((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lb()
			{
				inst = new ProjectProperties.lb();
			}
		}
		
		/// <summary>
		/// Wraps hjx as a Function, reached through lbv.
		/// </summary>
		private sealed class lc : Function
		{
			internal lc() : base()
			{
			}
			
			internal static Function lbv()
			{
				return inst;
			}
			
			private static ProjectProperties.lc inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hjx((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				// Chaining two of these, as in lbv().andThen(lbw()), casts hjx's result to
				// ProjectProperties before hjy sees it. That works only when hjx returns a
				// ProjectProperties.
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lc()
			{
				inst = new ProjectProperties.lc();
			}
		}
		
		/// <summary>
		/// Wraps hjy as a Function, reached through lbw.
		/// </summary>
		private sealed class ld : Function
		{
			internal ld() : base()
			{
			}
			
			internal static Function lbw()
			{
				return inst;
			}
			
			private static ProjectProperties.ld inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hjy((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ld()
			{
				inst = new ProjectProperties.ld();
			}
		}
		
		/// <summary>
		/// Wraps hjz as a Function, reached through lbx.
		/// </summary>
		private sealed class le : Function
		{
			internal le() : base()
			{
			}
			
			internal static Function lbx()
			{
				return inst;
			}
			
			private static ProjectProperties.le inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hjz((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static le()
			{
				inst = new ProjectProperties.le();
			}
		}
		
		/// <summary>
		/// Wraps hka as a Function, reached through lby.
		/// </summary>
		private sealed class lf : Function
		{
			internal lf() : base()
			{
			}
			
			internal static Function lby()
			{
				return inst;
			}
			
			private static ProjectProperties.lf inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hka((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lf()
			{
				inst = new ProjectProperties.lf();
			}
		}
		
		/// <summary>
		/// Wraps hkb as a Function, reached through lbz.
		/// </summary>
		private sealed class lg : Function
		{
			internal lg() : base()
			{
			}
			
			internal static Function lbz()
			{
				return inst;
			}
			
			private static ProjectProperties.lg inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkb((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lg()
			{
				inst = new ProjectProperties.lg();
			}
		}
		
		/// <summary>
		/// Wraps hkc as a Function, reached through lca.
		/// </summary>
		private sealed class lh : Function
		{
			internal lh() : base()
			{
			}
			
			/// <summary>
			/// Repeated calls return one object, so reference comparisons between results of lca
			/// succeed.
			/// </summary>
			internal static Function lca()
			{
				return inst;
			}
			
			private static ProjectProperties.lh inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkc((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lh()
			{
				inst = new ProjectProperties.lh();
			}
		}
		
		/// <summary>
		/// Wraps hkd as a Function, reached through lcb.
		/// </summary>
		private sealed class li : Function
		{
			internal li() : base()
			{
			}
			
			internal static Function lcb()
			{
				return inst;
			}
			
			private static ProjectProperties.li inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkd((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static li()
			{
				inst = new ProjectProperties.li();
			}
		}
		
		/// <summary>
		/// Wraps hke as a Function, reached through lcc.
		/// </summary>
		private sealed class lj : Function
		{
			internal lj() : base()
			{
			}
			
			internal static Function lcc()
			{
				return inst;
			}
			
			private static ProjectProperties.lj inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hke((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lj()
			{
				inst = new ProjectProperties.lj();
			}
		}
		
		/// <summary>
		/// Wraps hkf as a Function, reached through lcd.
		/// </summary>
		private sealed class lk : Function
		{
			internal lk() : base()
			{
			}
			
			internal static Function lcd()
			{
				return inst;
			}
			
			private static ProjectProperties.lk inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkf((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lk()
			{
				inst = new ProjectProperties.lk();
			}
		}
		
		/// <summary>
		/// Wraps hkg as a Function, reached through lce.
		/// </summary>
		private sealed class ll : Function
		{
			internal ll() : base()
			{
			}
			
			internal static Function lce()
			{
				return inst;
			}
			
			private static ProjectProperties.ll inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkg((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ll()
			{
				inst = new ProjectProperties.ll();
			}
		}
		
		/// <summary>
		/// Wraps hkh as a Function, reached through lcf.
		/// </summary>
		private sealed class lm : Function
		{
			internal lm() : base()
			{
			}
			
			internal static Function lcf()
			{
				return inst;
			}
			
			private static ProjectProperties.lm inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkh((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lm()
			{
				inst = new ProjectProperties.lm();
			}
		}
		
		/// <summary>
		/// Wraps hki as a Function, reached through lcg.
		/// </summary>
		private sealed class ln : Function
		{
			internal ln() : base()
			{
			}
			
			internal static Function lcg()
			{
				return inst;
			}
			
			private static ProjectProperties.ln inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hki((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ln()
			{
				inst = new ProjectProperties.ln();
			}
		}
		
		/// <summary>
		/// Wraps hkj as a Function, reached through lch.
		/// </summary>
		private sealed class lo : Function
		{
			internal lo() : base()
			{
			}
			
			internal static Function lch()
			{
				return inst;
			}
			
			private static ProjectProperties.lo inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkj((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lo()
			{
				inst = new ProjectProperties.lo();
			}
		}
		
		/// <summary>
		/// Wraps hkk as a Function, reached through lci.
		/// </summary>
		private sealed class lp : Function
		{
			internal lp() : base()
			{
			}
			
			internal static Function lci()
			{
				return inst;
			}
			
			private static ProjectProperties.lp inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkk((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				// As in the other classes, the returned function calls this apply first and then
				// after, so after must accept whatever hkk returns.
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lp()
			{
				inst = new ProjectProperties.lp();
			}
		}
		
		/// <summary>
		/// Wraps hkl as a Function, reached through lcj.
		/// </summary>
		private sealed class lq : Function
		{
			internal lq() : base()
			{
			}
			
			internal static Function lcj()
			{
				return inst;
			}
			
			private static ProjectProperties.lq inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkl((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lq()
			{
				inst = new ProjectProperties.lq();
			}
		}
		
		/// <summary>
		/// Wraps hkm as a Function, reached through lck.
		/// </summary>
		private sealed class lr : Function
		{
			internal lr() : base()
			{
			}
			
			internal static Function lck()
			{
				return inst;
			}
			
			private static ProjectProperties.lr inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkm((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lr()
			{
				inst = new ProjectProperties.lr();
			}
		}
		
		/// <summary>
		/// Wraps hkn as a Function, reached through lcl.
		/// </summary>
		private sealed class ls : Function
		{
			internal ls() : base()
			{
			}
			
			internal static Function lcl()
			{
				return inst;
			}
			
			private static ProjectProperties.ls inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkn((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ls()
			{
				inst = new ProjectProperties.ls();
			}
		}
		
		/// <summary>
		/// Wraps hko as a Function, reached through lcm.
		/// </summary>
		private sealed class lt : Function
		{
			internal lt() : base()
			{
			}
			
			internal static Function lcm()
			{
				return inst;
			}
			
			private static ProjectProperties.lt inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hko((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lt()
			{
				inst = new ProjectProperties.lt();
			}
		}
		
		/// <summary>
		/// Wraps hkp as a Function, reached through lcn.
		/// </summary>
		private sealed class lu : Function
		{
			internal lu() : base()
			{
			}
			
			internal static Function lcn()
			{
				return inst;
			}
			
			private static ProjectProperties.lu inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkp((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lu()
			{
				inst = new ProjectProperties.lu();
			}
		}
		
		/// <summary>
		/// Wraps hkq as a Function, reached through lco.
		/// </summary>
		private sealed class lv : Function
		{
			internal lv() : base()
			{
			}
			
			internal static Function lco()
			{
				return inst;
			}
			
			private static ProjectProperties.lv inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkq((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lv()
			{
				inst = new ProjectProperties.lv();
			}
		}
		
		/// <summary>
		/// Wraps hkr as a Function, reached through lcp.
		/// </summary>
		private sealed class lw : Function
		{
			internal lw() : base()
			{
			}
			
			internal static Function lcp()
			{
				return inst;
			}
			
			private static ProjectProperties.lw inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkr((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lw()
			{
				inst = new ProjectProperties.lw();
			}
		}
		
		/// <summary>
		/// Wraps hks as a Function, reached through lcq.
		/// </summary>
		private sealed class lx : Function
		{
			internal lx() : base()
			{
			}
			
			internal static Function lcq()
			{
				return inst;
			}
			
			private static ProjectProperties.lx inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hks((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lx()
			{
				inst = new ProjectProperties.lx();
			}
		}
		
		/// <summary>
		/// Wraps hkt as a Function, reached through lcr.
		/// </summary>
		private sealed class ly : Function
		{
			internal ly() : base()
			{
			}
			
			internal static Function lcr()
			{
				return inst;
			}
			
			private static ProjectProperties.ly inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkt((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ly()
			{
				inst = new ProjectProperties.ly();
			}
		}
		
		/// <summary>
		/// Wraps hku as a Function, reached through lcs.
		/// </summary>
		private sealed class lz : Function
		{
			internal lz() : base()
			{
			}
			
			internal static Function lcs()
			{
				return inst;
			}
			
			private static ProjectProperties.lz inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hku((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static lz()
			{
				inst = new ProjectProperties.lz();
			}
		}
		
		/// <summary>
		/// Wraps hkv as a Function, reached through lct.
		/// </summary>
		private sealed class ma : Function
		{
			internal ma() : base()
			{
			}
			
			internal static Function lct()
			{
				return inst;
			}
			
			private static ProjectProperties.ma inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkv((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static ma()
			{
				inst = new ProjectProperties.ma();
			}
		}
		
		/// <summary>
		/// Wraps hkw as a Function, reached through lcu.
		/// </summary>
		private sealed class mb : Function
		{
			internal mb() : base()
			{
			}
			
			internal static Function lcu()
			{
				return inst;
			}
			
			private static ProjectProperties.mb inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkw((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static mb()
			{
				inst = new ProjectProperties.mb();
			}
		}
		
		/// <summary>
		/// Wraps hkx as a Function, reached through lcv.
		/// </summary>
		private sealed class mc : Function
		{
			internal mc() : base()
			{
			}
			
			internal static Function lcv()
			{
				return inst;
			}
			
			private static ProjectProperties.mc inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkx((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static mc()
			{
				inst = new ProjectProperties.mc();
			}
		}
		
		/// <summary>
		/// Wraps hky as a Function, reached through lcw.
		/// </summary>
		private sealed class md : Function
		{
			internal md() : base()
			{
			}
			
			internal static Function lcw()
			{
				return inst;
			}
			
			private static ProjectProperties.md inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hky((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static md()
			{
				inst = new ProjectProperties.md();
			}
		}
		
		/// <summary>
		/// Wraps hkz as a Function, reached through lcx.
		/// </summary>
		private sealed class mf : Function
		{
			internal mf() : base()
			{
			}
			
			internal static Function lcx()
			{
				return inst;
			}
			
			private static ProjectProperties.mf inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hkz((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static mf()
			{
				inst = new ProjectProperties.mf();
			}
		}
		
		/// <summary>
		/// Wraps hla as a Function, reached through lcy.
		/// </summary>
		private sealed class mg : Function
		{
			internal mg() : base()
			{
			}
			
			internal static Function lcy()
			{
				return inst;
			}
			
			private static ProjectProperties.mg inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hla((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static mg()
			{
				inst = new ProjectProperties.mg();
			}
		}
		
		/// <summary>
		/// Wraps hlb as a Function, reached through lcz.
		/// </summary>
		private sealed class mh : Function
		{
			internal mh() : base()
			{
			}
			
			internal static Function lcz()
			{
				return inst;
			}
			
			private static ProjectProperties.mh inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				return hlb((ProjectProperties)properties);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function compose(Function before)
			{
				return Function.__n67dba47f1395bfb0dcac5b18(this, before);
			}
			
			[System.Runtime.CompilerServices.SpecialName]
			public Function andThen(Function after)
			{
				return Function.__n371e0bbe69d3da72c8a9571a(this, after);
			}
			
			static mh()
			{
				inst = new ProjectProperties.mh();
			}
		}
		
		private sealed partial class mi : Function
		{
			/// <summary>
			/// mi follows the same pattern and forwards to hlc. Its single instance is returned by
			/// lda.
			/// </summary>
			internal mi() : base()
			{
			}
			
			/// <summary>
			/// Returns the instance set in the static constructor, which C# guarantees has run
			/// before this method's body.
			/// </summary>
			internal static Function lda()
			{
				return inst;
			}
			
			private static ProjectProperties.mi inst;
			
			[HideFromJava]
			public object apply(object properties)
			{
				// Casts, then forwards to hlc. A non-ProjectProperties argument throws
				// InvalidCastException, and null reaches hlc unchanged.
				return hlc((ProjectProperties)properties);
			}
			
			/// <summary>
			/// Runs once per application domain before the first use of lda, creating the instance
			/// every caller shares.
			/// </summary>
			static mi()
			{
				inst = new ProjectProperties.mi();
			}
		}
	}
}
