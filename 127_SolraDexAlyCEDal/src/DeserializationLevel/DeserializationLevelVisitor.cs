/*
 * Rebuilds a deplevel string from a lambda made of chained With... calls. VisitLevel walks the
 * expression tree. VisitMethodCall visits the receiver first, so calls are handled in chain order,
 * then records the method name and visits the selector, whose member access queues a PropertyToken
 * behind the brackets chosen for that name. A stack of open scopes decides when to emit an opening
 * bracket, a ", " separator or a closing bracket, and the queue keeps the output in order until it
 * is drained into the string. After VisitLevel the queue and stack are empty, but _currentMethod
 * keeps the last method name.
 */
namespace SolraDex.AlyCE.Dal.DeserializationLevel
{
    using System;
    using System.Collections.Generic;
    using System.Linq.Expressions;
    using System.Text;
    using System.Reflection;

    public class DeserializationLevelVisitor<T> : ExpressionVisitor
    {
        /// <summary>
        /// One piece of output text; the final string is the concatenation of all queued token
        /// values.
        /// </summary>
        private interface IToken
        {
            string Value { get; }
        }

        /// <summary>
        /// An open bracket pair; AllowsChildScope says whether a scope of the other kind may nest
        /// inside it instead of closing it first.
        /// </summary>
        private interface IScope
        {
            IToken OpeningToken { get; }
            bool AllowsChildScope { get; }
            IToken ClosingToken { get; }
        }

        /// <summary>
        /// Square-bracket scope for internal relations; the "And" variants create it with child
        /// scopes allowed.
        /// </summary>
        private class InternalScope : IScope
        {
            private readonly bool _allowsChildScope;

            public InternalScope(bool allowsChildScope)
            {
                _allowsChildScope = allowsChildScope;
            }

            public IToken OpeningToken
            {
                get
                {
                    return new InternalOpenToken();
                }
            }

            public bool AllowsChildScope
            {
                get
                {
                    return _allowsChildScope;
                }
            }

            public IToken ClosingToken
            {
                get
                {
                    return new InternalCloseToken();
                }
            }
        }

        /// <summary>
        /// Curly-brace scope for external relations, with the same rule on child scopes.
        /// </summary>
        private class ExternalScope : IScope
        {
            private readonly bool _allowsChildScope;

            public ExternalScope(bool allowsChildScope)
            {
                _allowsChildScope = allowsChildScope;
            }

            public IToken OpeningToken
            {
                get
                {
                    return new ExternalOpenToken();
                }
            }

            public bool AllowsChildScope
            {
                get
                {
                    return _allowsChildScope;
                }
            }

            public IToken ClosingToken
            {
                get
                {
                    return new ExternalCloseToken();
                }
            }
        }

        private class InternalCloseToken : IToken
        {
            public string Value
            {
                get { return "]"; }
            }
        }

        private class ExternalCloseToken : IToken
        {
            public string Value
            {
                get { return "}"; }
            }
        }

        private class InternalOpenToken : IToken
        {
            public string Value
            {
                get { return "["; }
            }
        }

        private class ExternalOpenToken : IToken
        {
            public string Value
            {
                get { return "{"; }
            }
        }

        private class SeparatorToken : IToken
        {
            public string Value
            {
                get { return ", "; }
            }
        }

        private class PropertyToken : IToken
        {
            private readonly PropertyInfo _property;

            public PropertyToken(PropertyInfo property)
            {
                _property = property;
            }

            public string Value
            {
                get { return _property.Name; }
            }
        }

        /// <summary>
        /// _tokens holds the output in order, _scope holds the open brackets with the innermost on
        /// top, and _currentMethod names the call whose selector is being visited.
        /// </summary>
        private readonly Queue<IToken> _tokens;
        private readonly Stack<IScope> _scope;
        private string _currentMethod = "";

        public DeserializationLevelVisitor()
        {
            _tokens = new Queue<IToken>();
            _scope = new Stack<IScope>();
        }

        public string VisitLevel(Expression<Func<IDeserializationLevel<T>, object>> expression)
        {
            Visit(expression);
            // Every scope still open is closed, innermost first, so the string always ends with
            // balanced brackets.
            CloseOpenScopes();
            return ComputeDeserializationLevel();
        }

        private string ComputeDeserializationLevel()
        {
            var sb = new StringBuilder();

            while (_tokens.Count > 0)
            {
                var token = _tokens.Dequeue();
                sb.Append(token.Value);
            }

            return sb.ToString();
        }

        private void CloseOpenScopes()
        {
            while (_scope.Count > 0)
            {
                var scope = _scope.Pop();
                _tokens.Enqueue(scope.ClosingToken);
            }
        }

        protected override Expression VisitMethodCall(MethodCallExpression expression)
        {
            // For a.WithInternal(x).WithExternal(y), Arguments[0] of the outer call is the inner
            // call, so the inner call's tokens are queued first; the name is set only afterwards,
            // so each selector is handled under its own call's name.
            var result = Visit(expression.Arguments[0]);
            _currentMethod = expression.Method.Name;

            // The remaining arguments are the selector lambdas, and visiting one reaches its
            // member access.
            for (var i = 1; i < expression.Arguments.Count; i++)
                Visit(expression.Arguments[i]);

            return result;
        }

        /// <summary>
        /// Every member access reached queues a token, and the base visit then continues into the
        /// member's object, so a nested access queues one token per member.
        /// </summary>
        protected override Expression VisitMember(MemberExpression memberExpression)
        {
            PropertyInfo accessor = GetMemberAccessor(memberExpression);
            PushToken(accessor);
            return base.VisitMember(memberExpression);
        }

        private void PushToken(PropertyInfo accessor)
        {
            switch (_currentMethod)
            {
                case "WithInternal":
                    VerifyScopeOrPush(new InternalScope(false));
                    _tokens.Enqueue(new PropertyToken(accessor));
                    break;
                case "WithInternalAnd":
                    VerifyScopeOrPush(new InternalScope(true));
                    _tokens.Enqueue(new PropertyToken(accessor));
                    break;
                case "WithSingleInternal":
                    VerifyScopeOrPush(new InternalScope(false));
                    _tokens.Enqueue(new PropertyToken(accessor));
                    break;
                case "WithSingleInternalAnd":
                    VerifyScopeOrPush(new InternalScope(true));
                    _tokens.Enqueue(new PropertyToken(accessor));
                    break;
                case "WithExternal":
                    VerifyScopeOrPush(new ExternalScope(false));
                    _tokens.Enqueue(new PropertyToken(accessor));
                    break;
                case "WithExternalAnd":
                    VerifyScopeOrPush(new ExternalScope(true));
                    _tokens.Enqueue(new PropertyToken(accessor));
                    break;
                default:
                    // Any method name other than the six above, including the initial empty name,
                    // throws.
                    throw new NotSupportedException("The method used in the update mapping is not supported");
            }
        }

        /// <summary>
        /// Example: x.WithInternal(a =&gt; a.P).WithExternal(b =&gt; b.Q) opens "[" and queues P,
        /// then finds an internal scope on top that disallows children, so it queues "]", opens "{"
        /// and queues Q; closing gives "[P]{Q}". With WithInternalAnd instead, "[" stays open and
        /// the result is "[P{Q}]".
        /// </summary>
        private void VerifyScopeOrPush(IScope scope)
        {
            IScope peekScope = _scope.PeekOrDefault<IScope>();

            if (peekScope == null)
            {
                _scope.Push(scope);
                _tokens.Enqueue(scope.OpeningToken);

                return;
            }

            // Scope kinds are compared by runtime type, internal against external.
            if (peekScope.GetType() != scope.GetType())
            {
                if (!peekScope.AllowsChildScope)
                {
                    _tokens.Enqueue(peekScope.ClosingToken);
                    _scope.Pop();
                }

                _tokens.Enqueue(scope.OpeningToken);
                _scope.Push(scope);
                return;
            }

            // The same kind continues the current bracket: the top scope is replaced, so
            // AllowsChildScope now follows the latest call, and ", " is queued, giving for example
            // "[P, R]".
            _scope.Pop();
            _scope.Push(scope);
            _tokens.Enqueue(new SeparatorToken());
        }

        /// <summary>
        /// Handles two shapes. A selector written inline gives its member directly. A selector held
        /// in a captured variable appears as a field or property of a constant closure object: its
        /// value is read, and Body.Member is taken through dynamic, which assumes a lambda whose
        /// body is a member access.
        /// </summary>
        private static PropertyInfo GetMemberAccessor(MemberExpression memberExpression)
        {
            PropertyInfo accessor = null;
            Expression expression = memberExpression.Expression;

            var constantExpression = expression as ConstantExpression;
            if (constantExpression != null)
            {
                object container = constantExpression.Value;
                MemberInfo memberInfo = memberExpression.Member;

                var fieldInfo = memberInfo as FieldInfo;
                if (fieldInfo != null)
                {
                    dynamic v = fieldInfo.GetValue(container);
                    accessor = (PropertyInfo)v.Body.Member;
                }

                var propertyInfo = memberInfo as PropertyInfo;
                if (propertyInfo != null)
                {
                    dynamic v = propertyInfo.GetValue(container, null);
                    accessor = (PropertyInfo)v.Body.Member;
                }
            }
            else
            {
                // Casting fails with an InvalidCastException if the member is a field rather than
                // a property.
                accessor = (PropertyInfo)memberExpression.Member;
            }

            // Reached only in the constant case, when the member was neither a field nor a
            // property.
            if (accessor == null)
                throw new NotSupportedException("Unknown accessor type found!");

            return accessor;
        }
    }
}
