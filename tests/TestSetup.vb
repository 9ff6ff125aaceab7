' テスト全体の設定：フォームと一つのデータベースを使うため並列実行しない
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
