<html><head><meta charset="utf-8"><title>タイムカード</title></head><body>タイムカード<br>今月の打刻はありません</body></html>
