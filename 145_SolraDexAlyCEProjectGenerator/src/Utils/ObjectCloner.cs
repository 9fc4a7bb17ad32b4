/*
 * Creates objects through reflection by choosing a public constructor whose parameters fit the
 * given arguments and compiling an expression-tree delegate that calls it. The cloning methods
 * create a fresh instance that way, then copy non-public instance fields from the source, filling
 * list fields item by item with recursively cloned items instead of sharing the list. CreateObject
 * is the plain entry point and backs Check.ThrowIf. No delegates are cached, so every call looks
 * up and compiles again.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    /////  <summary>
    /////    Generic Object Cloner using reflection.
    /////  </summary>
    public static class ObjectCloner
    {
        /// <summary>
        /// Picks the first public constructor, in reflection order, whose parameter count equals
        /// the argument count and whose parameter types each accept the argument at that position;
        /// for example, the arguments { "msg" } match the (string) constructor of
        /// ArgumentException. With null arguments the first parameterless constructor is taken
        /// without further checks, and no match throws InvalidOperationException.
        /// </summary>
        private static ConstructorInfo GetMatchingCtor<T>(object[] ctorParameters)
        {
            ConstructorInfo ctor = null;
            int parametersCount = ctorParameters != null ? ctorParameters.Count() : 0;

            foreach (
                ConstructorInfo item in
                    typeof (T).GetConstructors()
                              .Where(c => c.GetParameters().Count() == parametersCount))
            {
                if (ctorParameters != null)
                {
                    IEnumerator enumArgs = ctorParameters.GetEnumerator();
                    IEnumerator enumParams = item.GetParameters().GetEnumerator();

                    bool isMatching = true;

                    while (enumArgs.MoveNext() && enumParams.MoveNext())
                    {
                        object arg = enumArgs.Current;
                        var param = (ParameterInfo) enumParams.Current;

                        // An argument fits when its runtime type equals the parameter type or is
                        // assignable to it, so a derived object matches a base-class parameter.
                        if (arg.GetType() != param.ParameterType &&
                            !param.ParameterType.IsInstanceOfType(arg))
                        {
                            isMatching = false;
                            break;
                        }
                    }

                    if (!isMatching) continue;
                }

                ctor = item;
                break;
            }

            if (ctor == null)
                throw new InvalidOperationException("Cannot find a matching ctor for type " +
                                                    typeof (T).Name);

            return ctor;
        }

        /// <summary>
        /// Builds args =&gt; new T((P0)args[0], (P1)args[1], ...) with one cast per constructor
        /// parameter, so the array passed to the delegate must have those positions filled with
        /// compatible values.
        /// </summary>
        private static ObjectActivator<T> GetActivator<T>(ConstructorInfo ctor)
        {
            ParameterInfo[] paramsInfo = ctor.GetParameters();

            //create a single param of type object[]
            var paramExpr =
                Expression.Parameter(typeof (object[]), "args");

            var argsExp =
                new Expression[paramsInfo.Length];

            //pick each arg from the params array 
            //and create a typed expression of them
            for (int i = 0; i < paramsInfo.Length; i++)
            {
                var index = Expression.Constant(i);
                Type paramType = paramsInfo[i].ParameterType;

                Expression paramAccessorExp =
                    Expression.ArrayIndex(paramExpr, index);

                Expression paramCastExp =
                    Expression.Convert(paramAccessorExp, paramType);

                argsExp[i] = paramCastExp;
            }

            //make a NewExpression that calls the
            //ctor with the args we just created
            NewExpression newExp = Expression.New(ctor, argsExp);

            //create a lambda with the New
            //Expression as body and our param object[] as arg
            LambdaExpression lambda =
                Expression.Lambda(typeof (ObjectActivator<T>), newExp, paramExpr);

            //compile it
            return (ObjectActivator<T>) lambda.Compile();
        }

        /// <summary>
        /// Construction arguments go to the constructor selected from args, and fields are then
        /// read from the input's runtime type; a clone's list field keeps the list its constructor
        /// created and receives the cloned items, and is left as the constructor set it when that
        /// list is null.
        /// </summary>
        public static T CloneObject<T>(T input, object[] args = null) where T : class
        {
            if (input != null)
            {
                T clone = GetActivator<T>(GetMatchingCtor<T>(args)).Invoke(args);

                foreach (FieldInfo finfo in input.GetType().GetFields(BindingFlags.Instance | BindingFlags.NonPublic))
                {
                    // A field counts as a list when its type implements an interface named IList,
                    // matched by simple name; every other field value is copied as is, so
                    // reference-type fields end up shared.
                    if (finfo.FieldType.GetInterface("IList", false) == null)
                    {
                        finfo.SetValue(clone, finfo.GetValue(input));
                    }
                    else
                    {
                        var list = (IList) finfo.GetValue(clone);
                        if (list != null)
                        {
                            foreach (object item in ((IList) finfo.GetValue(input)))
                                list.Add(CloneItem(item));
                        }
                    }
                }

                return clone;
            }

            return null;
        }

        /// <summary>
        /// Clones a list item using its runtime type; null and value-type items are returned as is.
        /// </summary>
        private static object CloneItem(object item)
        {
            if (item == null || item.GetType().IsValueType) return item;
            // Looks up the CloneObject overload with one type argument and calls it for the item's
            // runtime type with null arguments, so nested items are created through a
            // parameterless constructor.
            MethodInfo method = typeof (ObjectCloner).GetMethods(BindingFlags.Public | BindingFlags.Static)
                                                    .First(m => m.Name == "CloneObject" &&
                                                                m.GetGenericArguments().Length == 1);
            return method.MakeGenericMethod(item.GetType()).Invoke(null, new object[] {item, null});
        }

        /// <summary>
        /// Copies the non-public instance fields declared on TBase and then on each base class up
        /// to, but not including, object into a new TDerived; fields that only TDerived declares
        /// keep their constructed values.
        /// </summary>
        public static TDerived CloneObject<TDerived, TBase>(TBase input, object[] args = null)
            where TDerived : class, TBase where TBase : class
        {
            if (input != null)
            {
                TDerived clone = GetActivator<TDerived>(GetMatchingCtor<TDerived>(args)).Invoke(args);

                Type inputType = typeof (TBase);
                var objectType = typeof (object);
                while (true)
                {
                    foreach (
                        FieldInfo finfo in inputType.GetFields(BindingFlags.Instance | BindingFlags.NonPublic))
                    {
                        if (finfo.FieldType.GetInterface("IList", false) == null)
                        {
                            finfo.SetValue(clone, finfo.GetValue(input));
                        }
                        else
                        {
                            var list = (IList) finfo.GetValue(clone);
                            if (list != null)
                            {
                                foreach (object item in ((IList) finfo.GetValue(input)))
                                    list.Add(CloneItem(item));
                            }
                        }
                    }

                    if (inputType.BaseType != objectType)
                    {
                        inputType = inputType.BaseType;
                    }
                    else
                    {
                        break;
                    }
                }

                return clone;
            }

            return null;
        }

        /// <summary>
        /// Because of params, a call with no arguments passes an empty array, which selects a
        /// parameterless constructor.
        /// </summary>
        public static T CreateObject<T>(params object[] args)
        {
            ConstructorInfo ctor = GetMatchingCtor<T>(args);
            ObjectActivator<T> activator = GetActivator<T>(ctor);
            return activator(args);
        }
    }
}
