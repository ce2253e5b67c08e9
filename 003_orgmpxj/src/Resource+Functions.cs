/*
 * Adapts single Resource operations to java.util.function.Function so that a calculation or
 * default can be passed around as a value. Each nested class wraps exactly one call. Its apply
 * casts the incoming object to Resource and then either calls an instance method on it, such as
 * calculatePlannedCost or defaultType, or passes it to a static Resource helper. Most classes keep
 * one shared instance in a static field, built when the type initializes and returned by
 * getInstance, so every caller gets the same object. The two nested interfaces describe timephased
 * calculations that take a resource plus a list of date-time ranges and return one list of values.
 */
namespace org.mpxj
{
	using IKVM.Attributes;
	using List = java.util.List;
	using Function = java.util.function.Function;

	/// <summary>
	/// Instances of this class represent the resources that are used to 
	/// carry out work on tasks.
	/// </summary>
	public sealed partial class Resource : AbstractFieldContainer, java.lang.Comparable, ProjectEntityWithID, ProjectEntityWithMutableUniqueID, ProjectEntityWithUniqueID, ChildResourceContainer
	{
		private sealed partial class vk : Function
		{
			/// <summary>
			/// Shared instance created once during type initialization. The class holds no instance
			/// fields, so one object can serve every caller; no getInstance accessor appears in
			/// this part of the partial class.
			/// </summary>
			private static Resource.vk inst = new Resource.vk();

			/// <summary>
			/// HideFromJava keeps this method out of the Java-facing view of the type. The cast
			/// throws InvalidCastException for any argument that is not a Resource, and a null
			/// argument fails when calculatePlannedWork is called on it.
			/// </summary>
			[HideFromJava]
			public object apply(object a) => ((Resource)a).calculatePlannedWork();

			/// <summary>
			/// Satisfies the Function contract by forwarding to a static helper on Function; per
			/// that contract, f.compose(g).apply(x) evaluates g first and then feeds the result,
			/// which must be a Resource, into this function.
			/// </summary>
			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			/// <summary>
			/// Forwards to a static helper on Function; per the contract, f.andThen(g).apply(r)
			/// computes calculatePlannedWork on r and then passes that result to g.
			/// </summary>
			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Exposes the resource's planned cost calculation as a Function, for example to be
		/// composed with other functions or stored wherever a Function is expected.
		/// </summary>
		private sealed class PlannedCostFunction : Function
		{
			/// <summary>
			/// Constructor is internal so other code goes through getInstance instead of creating
			/// further copies of a stateless object.
			/// </summary>
			internal PlannedCostFunction()
			{
			}

			/// <summary>
			/// Returns the shared instance, typed as the Function interface so callers depend only
			/// on apply, compose and andThen.
			/// </summary>
			internal static Function getInstance() => inst;

			/// <summary>
			/// Static initialization guarantees the instance exists before getInstance can return
			/// it, so the accessor never yields null.
			/// </summary>
			private static PlannedCostFunction inst = new PlannedCostFunction();

			/// <summary>
			/// Delegates to calculatePlannedCost on the cast resource; any exception from that
			/// method passes straight through to the caller.
			/// </summary>
			[HideFromJava]
			public object apply(object a) => ((Resource)a).calculatePlannedCost();

			/// <summary>
			/// For example, PlannedCostFunction.getInstance().compose(g).apply(x) first calls
			/// g.apply(x), casts the result to Resource, and then returns that resource's planned
			/// cost.
			/// </summary>
			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			/// <summary>
			/// For example, getInstance().andThen(h).apply(r) returns
			/// h.apply(r.calculatePlannedCost()).
			/// </summary>
			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps a call to the static helper Resource.hse, passing the resource rather than calling
		/// an instance method on it.
		/// </summary>
		private sealed class LambdaFunction01 : Function
		{
			internal LambdaFunction01()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction01 inst = new LambdaFunction01();

			/// <summary>
			/// Because hse is static, a null argument reaches hse unchanged; the cast itself
			/// accepts null.
			/// </summary>
			[HideFromJava]
			public object apply(object a) => Resource.hse((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Same pattern as the previous class, bound to Resource.hsf.
		/// </summary>
		private sealed class LambdaFunction02 : Function
		{
			internal LambdaFunction02()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction02 inst = new LambdaFunction02();

			/// <summary>
			/// The result is whatever hsf returns, boxed as object, because Function.apply is
			/// untyped here.
			/// </summary>
			[HideFromJava]
			public object apply(object a) => Resource.hsf((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsg; the object returned by getInstance can be compared by reference,
		/// since each call returns the same instance.
		/// </summary>
		private sealed class LambdaFunction03 : Function
		{
			internal LambdaFunction03()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction03 inst = new LambdaFunction03();

			[HideFromJava]
			public object apply(object a) => Resource.hsg((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsh.
		/// </summary>
		private sealed class LambdaFunction04 : Function
		{
			internal LambdaFunction04()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction04 inst = new LambdaFunction04();

			[HideFromJava]
			public object apply(object a) => Resource.hsh((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsi.
		/// </summary>
		private sealed class LambdaFunction05 : Function
		{
			internal LambdaFunction05()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction05 inst = new LambdaFunction05();

			[HideFromJava]
			public object apply(object a) => Resource.hsi((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsj.
		/// </summary>
		private sealed class LambdaFunction06 : Function
		{
			internal LambdaFunction06()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction06 inst = new LambdaFunction06();

			[HideFromJava]
			public object apply(object a) => Resource.hsj((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsk.
		/// </summary>
		private sealed class LambdaFunction07 : Function
		{
			internal LambdaFunction07()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction07 inst = new LambdaFunction07();

			[HideFromJava]
			public object apply(object a) => Resource.hsk((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsl.
		/// </summary>
		private sealed class LambdaFunction08 : Function
		{
			internal LambdaFunction08()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction08 inst = new LambdaFunction08();

			[HideFromJava]
			public object apply(object a) => Resource.hsl((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsm.
		/// </summary>
		private sealed class LambdaFunction09 : Function
		{
			internal LambdaFunction09()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction09 inst = new LambdaFunction09();

			[HideFromJava]
			public object apply(object a) => Resource.hsm((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsn.
		/// </summary>
		private sealed class LambdaFunction10 : Function
		{
			internal LambdaFunction10()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction10 inst = new LambdaFunction10();

			[HideFromJava]
			public object apply(object a) => Resource.hsn((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hso.
		/// </summary>
		private sealed class LambdaFunction11 : Function
		{
			internal LambdaFunction11()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction11 inst = new LambdaFunction11();

			[HideFromJava]
			public object apply(object a) => Resource.hso((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsp.
		/// </summary>
		private sealed class LambdaFunction12 : Function
		{
			internal LambdaFunction12()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction12 inst = new LambdaFunction12();

			[HideFromJava]
			public object apply(object a) => Resource.hsp((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsq.
		/// </summary>
		private sealed class LambdaFunction13 : Function
		{
			internal LambdaFunction13()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction13 inst = new LambdaFunction13();

			[HideFromJava]
			public object apply(object a) => Resource.hsq((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsr.
		/// </summary>
		private sealed class LambdaFunction14 : Function
		{
			internal LambdaFunction14()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction14 inst = new LambdaFunction14();

			[HideFromJava]
			public object apply(object a) => Resource.hsr((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hss.
		/// </summary>
		private sealed class LambdaFunction15 : Function
		{
			internal LambdaFunction15()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction15 inst = new LambdaFunction15();

			[HideFromJava]
			public object apply(object a) => Resource.hss((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hst.
		/// </summary>
		private sealed class LambdaFunction16 : Function
		{
			internal LambdaFunction16()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction16 inst = new LambdaFunction16();

			[HideFromJava]
			public object apply(object a) => Resource.hst((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsu.
		/// </summary>
		private sealed class LambdaFunction17 : Function
		{
			internal LambdaFunction17()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction17 inst = new LambdaFunction17();

			[HideFromJava]
			public object apply(object a) => Resource.hsu((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsv.
		/// </summary>
		private sealed class LambdaFunction18 : Function
		{
			internal LambdaFunction18()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction18 inst = new LambdaFunction18();

			[HideFromJava]
			public object apply(object a) => Resource.hsv((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsw.
		/// </summary>
		private sealed class LambdaFunction19 : Function
		{
			internal LambdaFunction19()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction19 inst = new LambdaFunction19();

			[HideFromJava]
			public object apply(object a) => Resource.hsw((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps the resource's defaultType instance method, producing a value computed from the
		/// resource it is applied to.
		/// </summary>
		private sealed class DefaultTypeFunction : Function
		{
			internal DefaultTypeFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultTypeFunction inst = new DefaultTypeFunction();

			/// <summary>
			/// Calls defaultType on the cast resource; a null argument fails at this call instead
			/// of producing a value.
			/// </summary>
			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultType();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps defaultRoleFlag on the resource, following the same singleton pattern as the other
		/// default functions.
		/// </summary>
		private sealed class DefaultRoleFlagFunction : Function
		{
			internal DefaultRoleFlagFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultRoleFlagFunction inst = new DefaultRoleFlagFunction();

			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultRoleFlag();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps defaultCalculateCostsFromUnits; apply returns that method's result boxed as
		/// object.
		/// </summary>
		private sealed class DefaultCalculateCostsFromUnitsFunction : Function
		{
			internal DefaultCalculateCostsFromUnitsFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultCalculateCostsFromUnitsFunction inst = new DefaultCalculateCostsFromUnitsFunction();

			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultCalculateCostsFromUnits();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps defaultActive on the resource.
		/// </summary>
		private sealed class DefaultActiveFunction : Function
		{
			internal DefaultActiveFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultActiveFunction inst = new DefaultActiveFunction();

			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultActive();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps defaultDefaultUnits on the resource.
		/// </summary>
		private sealed class DefaultDefaultUnitsFunction : Function
		{
			internal DefaultDefaultUnitsFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultDefaultUnitsFunction inst = new DefaultDefaultUnitsFunction();

			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultDefaultUnits();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps defaultResourceCodeValues; each apply call returns whatever that method produces
		/// for the given resource, so callers should not assume a shared result between resources.
		/// </summary>
		private sealed class DefaultResourceCodeValuesFunction : Function
		{
			internal DefaultResourceCodeValuesFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultResourceCodeValuesFunction inst = new DefaultResourceCodeValuesFunction();

			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultResourceCodeValues();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Wraps defaultRoleCodeValues on the resource.
		/// </summary>
		private sealed class DefaultRoleCodeValuesFunction : Function
		{
			internal DefaultRoleCodeValuesFunction()
			{
			}

			internal static Function getInstance() => inst;

			private static DefaultRoleCodeValuesFunction inst = new DefaultRoleCodeValuesFunction();

			[HideFromJava]
			public object apply(object a) => ((Resource)a).defaultRoleCodeValues();

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Bound to Resource.hsx, listed after the default-value functions but built the same way
		/// as the other static-helper wrappers.
		/// </summary>
		private sealed class LambdaFunction20 : Function
		{
			internal LambdaFunction20()
			{
			}

			internal static Function getInstance() => inst;

			private static LambdaFunction20 inst = new LambdaFunction20();

			[HideFromJava]
			public object apply(object a) => Resource.hsx((Resource)a);

			public Function compose(Function a) => Function.__n67dba47f1395bfb0dcac5b18(this, a);

			public Function andThen(Function a) => Function.__n371e0bbe69d3da72c8a9571a(this, a);
		}

		/// <summary>
		/// Describes a calculation that, given a resource, a list of date-time ranges and a time
		/// unit, yields one list of Duration values.
		/// </summary>
		internal interface TimephasedDurationFunction
		{
			/// <summary>
			/// The Signature attribute records the Java generic types behind the raw java.util.List
			/// parameters: the input list holds LocalDateTimeRange and the output list holds
			/// Duration.
			/// </summary>
			[Signature("(Lorg/mpxj/Resource;Ljava/util/List<Lorg/mpxj/LocalDateTimeRange;>;Lorg/mpxj/TimeUnit;)Ljava/util/List<Lorg/mpxj/Duration;>;")]
			List apply(global::org.mpxj.Resource r, List l, TimeUnit tu);
		}

		/// <summary>
		/// Like TimephasedDurationFunction but without a time unit; the results are plain numbers,
		/// one list per call.
		/// </summary>
		internal interface TimephasedNumericFunction
		{
			/// <summary>
			/// Per the recorded signature, the input list holds LocalDateTimeRange and the returned
			/// list holds java.lang.Number values.
			/// </summary>
			[Signature("(Lorg/mpxj/Resource;Ljava/util/List<Lorg/mpxj/LocalDateTimeRange;>;)Ljava/util/List<Ljava/lang/Number;>;")]
			List apply(global::org.mpxj.Resource r, List l);
		}
	}
}
