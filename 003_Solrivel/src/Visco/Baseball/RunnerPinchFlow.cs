namespace Solrivel.Visco.Baseball {
	/// <summary>
	/// 走者が何ベースにいたときの進塁を指定する
	/// </summary>
	public class RunnerPinchFlow {
		/// <summary>
		/// 何ベースにいたか。0から
		/// </summary>
		public int Runner;

		/// <summary>
		/// 進塁配列。1ベース目から進塁を記入する。
		/// </summary>
		public FieldPlayer[] PinchFlow;

		/// <summary>
		/// エラーを発生させる進塁のインデックス。先頭を0とする。
		/// </summary>
		public int ErrorFlowIndex;

		/// <summary>
		/// 結果の種類
		/// </summary>
		public OutType OutType;

		/// <summary>
		/// Runner counts bases from 0, while the RunnersByBase lookups count first base as 1, so
		/// this adds one.
		/// </summary>
		internal int NumOfBase
		{ 
			get { return Runner + 1;}
		}
		
		/// <summary>
		/// Returns the index of the last entry above FieldPlayer.None, or -1 when every entry is
		/// None or the array is empty.
		/// </summary>
		public int LastFlowIndex{
			get{
				for(int i=PinchFlow.Length - 1; i>=0; i--){
					if (PinchFlow[i] > FieldPlayer.NONE){
						return i;
					}
				}
				return -1;
			}
		}	
	}
}
