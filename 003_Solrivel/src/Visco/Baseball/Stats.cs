using System;
using System.Collections.Generic;

namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// チーム、選手の持つ記録を抽象化する
	/// </summary>
	public abstract class Stats {
		/// <summary>
		/// アイテムの登録
		/// </summary>
		/// <param name="key">Key.</param>
		protected void DeclareItem(StatsKey key) {
			// Dictionary.Add throws if the same key is declared twice; each key must be declared
			// once in the subclass constructor.
			_items.Add(key, 0);
		}

		/// <summary>
		/// 記録値の取得
		/// </summary>
		/// <param name="key">Key.</param>
		public int GetValue(StatsKey key) {
			// The key must have been declared, or the dictionary lookup throws.
			return _items[key];
		}

		/// <summary>
		/// 記録値の変更
		/// </summary>
		/// <param name="key">Key.</param>
		/// <param name="value">Value.</param>
		public virtual void SetValue(StatsKey key, int value) {
			_items[key] = value;
		}

		/// <summary>
		/// 記録値をカウントアップする
		/// </summary>
		/// <param name="key">Key.</param>
		/// <param name="count">Count.</param>
		public virtual void CountUp(StatsKey key, int count = 1) {
			_items[key] += count;
		}

		/// <summary>
		/// Statsをマージする（Teamの集計に使われる）
		/// </summary>
		/// <param name="stats">Stats.</param>
		public void Merge(Stats stats) {
			// Only keys this object already declares are summed; keys that exist only in the other
			// object are ignored.
			foreach(var key in stats._items.Keys) {
				if (_items.ContainsKey(key)) {
					_items[key] += stats._items[key];
				}
			}
		}

		/// <summary>
		/// いずれかの記録が0より大きいか。
		/// </summary>
		/// <returns><c>true</c>, if stats was haved, <c>false</c> otherwise.</returns>
		public bool HasStats() {
			foreach(var v in _items.Values) {
				if (v > 0) {
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// ディープコピー
		/// </summary>
		public Stats Clone() {
			// Creating the same runtime type runs its constructor, so every key is declared before
			// the values are copied; each subclass needs a parameterless constructor.
			var obj = (Stats)Activator.CreateInstance(GetType());
			foreach(var key in _items.Keys) {
				obj._items[key] = _items[key];
			}
			return obj;
		}

		protected Dictionary<StatsKey, int> _items = new Dictionary<StatsKey, int>();
	}
}
