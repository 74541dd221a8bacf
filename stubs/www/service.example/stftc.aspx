<html><head><meta charset="utf-8"><title>WEBタイムカード</title></head><body>WEBタイムカード<br>従業員IDとパスワードを入力してください</body></html>
